' Lets the user pick a source and a target channel by name and copy the source's data into the
' target. On load, both combo boxes are filled with every name in Header.Ch_Name. Both selection
' handlers share one check that enables OK only while the two names differ. OK turns the names
' back into channel numbers and flags the target channel. It then starts the block copy through
' Header.Comchk and sets CommState to DOSHOW.
Imports RalroBex.Var_declare

Public Class formSubDisp_File

    Private Sub formSubDisp_File_init()
        Dim data1 As Integer

        Me.Text = My.Resources.SubDisp_File_000_formSubDisp_File
        btnCancel.Text = My.Resources.SubDisp_File_001_btnCancel
        btnOK.Text = My.Resources.SubDisp_File_002_btnOK
        Label1.Text = My.Resources.SubDisp_File_003_Label1
        Label2.Text = My.Resources.SubDisp_File_004_Label2

        cmbChCopy.Items.Clear()
        cmbChEnd.Items.Clear()

        ' The range includes Connect_Max, so each list holds Connect_Max + 1 names and a list
        ' index equals a channel number.
        For data1 = 0 To Header.Connect_Max
            cmbChCopy.Items.Add(Header.Ch_Name(data1))
            cmbChEnd.Items.Add(Header.Ch_Name(data1))
        Next data1

        ' Both boxes start on the same name, so OK stays disabled until one of them changes.
        cmbChCopy.SelectedIndex = 0
        cmbChEnd.SelectedIndex = 0
        btnOK.Enabled = False
        ' Places the dialog 550 pixels left of MainDisp's right edge and 250 pixels above its
        ' bottom edge.
        Me.Location = New Point(MainDisp.Location.X + MainDisp.Width - 550, MainDisp.Location.Y + MainDisp.Height - 250)

    End Sub


    Private Sub cmbBox_SelectedIndexChangedCore()

        ' Compares the shown names, not the indices, so two channels that share a name can never
        ' form a pair.
        If cmbChCopy.Text = cmbChEnd.Text Then
            btnOK.Enabled = False
        Else
            btnOK.Enabled = True
        End If

    End Sub

    Private Sub formSubDisp_File_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        formSubDisp_File_init()
    End Sub

    Private Sub cmbChCopy_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbChCopy.SelectedIndexChanged
        cmbBox_SelectedIndexChangedCore()
    End Sub

    Private Sub cmbChEnd_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbChEnd.SelectedIndexChanged
        cmbBox_SelectedIndexChangedCore()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        Dim data0 As Integer
        ' The loop does not exit on a match, so if names repeat, the last matching channel number
        ' wins.
        For data0 = 0 To Header.Connect_Max
            If cmbChCopy.Text = Header.Ch_Name(data0) Then
                Header._nSourceEqNo = data0
            End If
            If cmbChEnd.Text = Header.Ch_Name(data0) Then
                Header.nTargetEqNo = data0
            End If
        Next

        ' The target's flags are set before the copy call, marking it as holding copied data that
        ' is not yet downloaded.
        Header.Copytflg(Header.nTargetEqNo) = True
        downloaded_flag(Header.nTargetEqNo) = False
        Header.RDFsflg(Header.nTargetEqNo) = RDFs._CopyData
        Header.CopyFrom(Header.nTargetEqNo) = Header.Ch_Name(Header._nSourceEqNo)
        Header.Comchk.copyblocktodataRD_copy1(Header._nSourceEqNo, Header.nTargetEqNo)

        CommState = Var_declare.CState.DOSHOW

        MsgBox(My.Resources.msg116, MsgBoxStyle.Information, My.Resources.msg000)
    End Sub


End Class

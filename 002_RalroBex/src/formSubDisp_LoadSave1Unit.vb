' Lets the user choose one connected channel and then save or load that unit's data. Load fills
' the combo box with connected channels only. Each selection change turns the chosen name back
' into a channel number and stores it in nSaveEqNo. The Save and Load buttons call
' Header.filesave1 and MainDisp.fileload1 without passing the selection as an argument.
Imports RalroBex.Var_declare
Imports DorreZo
Imports RalroBex.Header
Imports RalroBex.MainDisp

Public Class formSubDisp_LoadSave1Unit

    Private Sub formSubDisp_LoadSave_init1()
        Dim data1 As Integer

        Me.Text = My.Resources.SubDisp_LoadSave_000_formSubDisp_LoadSave
        lbl1fileName.Text = My.Resources.SubDisp_LoadSave_004_lbl1fileName
        lbl1unit.Text = My.Resources.SubDisp_LoadSave_005_lbl1unit1
        btnLoad.Text = My.Resources.SubDisp_LoadSave_002_btnLoad
        btnSave.Text = My.Resources.SubDisp_LoadSave_003_btnSave
        btnEnd.Text = My.Resources.SubDisp_LoadSave_001_btnEnd
        Me.Location = New Point(MainDisp.Location.X + MainDisp.Width - 550, MainDisp.Location.Y + MainDisp.Height - 250)

        TRS_cmbName.Items.Clear()
        ' Channels that are not connected are skipped, so a combo index can differ from the
        ' channel number. This is why the selection is found by name below.
        For data1 = 0 To Connect_Max
            If Connectflg(data1) = True Then
                TRS_cmbName.Items.Add(Ch_Name(data1))
            End If
        Next data1

        ' Setting the index raises SelectedIndexChanged, which sets nSaveEqNo to the first
        ' connected channel.
        TRS_cmbName.SelectedIndex = 0

    End Sub
    Private Sub cmbBox_SelectedIndexChangedCore()
        Dim data1 As Integer

        ' If no name matches, nSaveEqNo keeps its previous value. If names repeat, the last match
        ' wins.
        For data1 = 0 To Connect_Max
            If TRS_cmbName.Text = Ch_Name(data1) Then
                nSaveEqNo = data1
            End If
        Next data1

    End Sub
    Private Sub formSubDisp_LoadSave1Unit_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        formSubDisp_LoadSave_init1()
    End Sub

    Private Sub TRS_cmbName_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TRS_cmbName.SelectedIndexChanged
        cmbBox_SelectedIndexChangedCore()
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Call Header.filesave1()
    End Sub

    Private Sub btnEnd_Click(sender As System.Object, e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    Private Sub btnLoad_Click(sender As System.Object, e As System.EventArgs) Handles btnLoad.Click
        MainDisp.fileload1()
    End Sub


End Class

' Opens the value-entry dialogs for the selected unit, Header.ReadNo1. There are two dialogs: the
' numeric dialog Subdisp_set and the selection dialog SubDisp_Select. Each handler picks a
' one-based item number and reads that item's current value from Var_declare.DataRD at index item
' - 1. It then fills the dialog's labels and boxes from Header.MakeText and Header.MakeHani and
' shows it. The item number is written to the dialog's txtnCom or TxtnCom box, so the open dialog
' knows which item it edits. Before the selection dialog opens, a visible numeric dialog is closed
' while closesubdisp_set_flg is raised.
Imports DorreZo
Imports System.IO.Ports
Imports System.Threading.Timer


Partial Public Class MainDisp
    Inherits System.Windows.Forms.Form

#Region " SV設定画面表示 "
    ''' <summary>
    ''' Picks the item from the control mode in entry 101. Modes "0" and "1" edit one of the
    ''' consecutive items from 2 upward, chosen by entry 123. Mode "2" edits every third item from
    ''' 6, chosen by entry 125. Any other mode opens nothing.
    ''' </summary>
    Private Sub SVset(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles svtxb.Click
        If (Var_declare.MonStat And 8) = 0 Then Exit Sub
        Dim nBlkData As Integer
        Dim ctrlMode As String

        ctrlMode = Var_declare.DataRD(Header.ReadNo1, 101)
        ' ctrlMode is a String, so these are string comparisons, not numeric ones.
        If ctrlMode >= "0" AndAlso ctrlMode <= "1" Then
            Subdisp_set.txtMin.Visible = False
            Subdisp_set.txtSec.Visible = False
            Subdisp_set.txtSetDisp.Visible = True
            Subdisp_set.lblNiten.Visible = False
            ' Entry 123 = 3 gives item 2 + 2 = 4, whose value is read at index 3.
            nBlkData = 2 + (Var_declare.DataRD(Header.ReadNo1, 123) - 1)
            Subdisp_set.lblValue.Text = Header.MakeText(CShort(nBlkData), CShort(Var_declare.DataRD(Header.ReadNo1, nBlkData - 1))) & " " & svtanilbl.Text
            Subdisp_set.lblRange.Text = Header.MakeHani(CUShort(nBlkData))
            ' The ten-key button is enabled only when DigitSet is nonzero.
            Subdisp_set.cmdTen.Enabled = Var_declare.OCK.SHI.DigitSet <> 0
            Subdisp_set.txtValue.Text = Var_declare.DataRD(Header.ReadNo1, nBlkData - 1).ToString
            Subdisp_set.txtSetDisp.Text = Header.MakeText(CShort(nBlkData), CShort(Var_declare.DataRD(Header.ReadNo1, nBlkData - 1)), 1)
            Subdisp_set.txtnCom.Text = nBlkData.ToString
            ' The sign button is enabled only when LowSet is below zero.
            Subdisp_set.cmdSign.Enabled = IIf(Var_declare.OCK.SHI.LowSet >= 0, False, True)
            Subdisp_set.txtSetDisp.Select()
            ' Setting Text from code clears Modified, so it is set back to True after the box is
            ' filled.
            Subdisp_set.txtSetDisp.Modified = True
            Subdisp_set.cmdtimebut.Enabled = False
            Subdisp_set.Show()
            '****'3段式切替の場合***********************************************
        ElseIf ctrlMode = "2" Then
            ' A zero here would give item 6 + (0 - 1) * 3 = 3, so the handler stops instead.
            If Var_declare.DataRD(Header.ReadNo1, 125) = 0 Then Exit Sub
            Subdisp_set.txtMin.Visible = False
            Subdisp_set.txtSec.Visible = False
            Subdisp_set.txtSetDisp.Visible = True
            Subdisp_set.lblNiten.Visible = False
            ' Entry 125 = 2 gives item 6 + 1 * 3 = 9, read at index 8; entry 125 = 3 gives item
            ' 12.
            nBlkData = 6 + ((Var_declare.DataRD(Header.ReadNo1, 125) - 1) * 3)
            Subdisp_set.lblValue.Text = Header.MakeText(CShort(nBlkData), CShort(Var_declare.DataRD(Header.ReadNo1, nBlkData - 1))) & " " & svtanilbl.Text
            Subdisp_set.lblRange.Text = Header.MakeHani(CUShort(nBlkData))
            Subdisp_set.cmdTen.Enabled = Var_declare.OCK.SHI.DigitSet <> 0
            Subdisp_set.txtValue.Text = Var_declare.DataRD(Header.ReadNo1, nBlkData - 1).ToString
            Subdisp_set.txtSetDisp.Text = Header.MakeText(CShort(nBlkData), CShort(Var_declare.DataRD(Header.ReadNo1, nBlkData - 1)), 1)
            Subdisp_set.txtnCom.Text = nBlkData.ToString

            Subdisp_set.cmdSign.Enabled = IIf(Var_declare.OCK.SHI.LowSet >= 0, False, True)
            Subdisp_set.txtSetDisp.Select()
            Subdisp_set.txtSetDisp.Modified = True
            Subdisp_set.cmdtimebut.Enabled = False
            Subdisp_set.Show()
        End If
    End Sub
#End Region

#Region " プログラムセットボタン "
    ''' <summary>
    ''' Opens the selection dialog for the fixed item 102, unless the unit is flagged with an online
    ''' error.
    ''' </summary>
    Private Sub progset(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles proglbl.Click

        Dim nKmk As UShort


        If Var_declare.onlining_error(Header.ReadNo1) Then
            MsgBox(My.Resources.msgbox061, , My.Resources.msg000)
            Exit Sub
        End If
        nKmk = 102
        ' The selection dialog is closed first, so an already open copy is shut before the fields
        ' for item 102 are filled and shown.
        SubDisp_Select.Close()
        SubDisp_Select.TxtValue.Text = Var_declare.DataRD(Header.ReadNo1, nKmk - 1)
        SubDisp_Select.GrBoxName.Text = Header.MakeHani(nKmk)
        SubDisp_Select.TxtnCom.Text = nKmk.ToString

        ' The flag is True only while the numeric dialog's Close runs and is reset right after it.
        If Subdisp_set.Visible = True Then
            Var_declare.closesubdisp_set_flg = True '2.50
            Subdisp_set.Close()
            Var_declare.closesubdisp_set_flg = False '2.50
        End If

        SubDisp_Select.Show()

    End Sub
#End Region

#Region " ﾏﾆｭｱﾙ出力(Y)の変更"
    ''' <summary>
    ''' Edits item 103, the manual output, in the numeric dialog. Both bit value 8 of MonStat and
    ''' manuauto_bit of the unit's STATUS2 must be set.
    ''' </summary>
    Private Sub MVset(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mv1txb.Click
        If (Var_declare.MonStat And 8) = 0 Then Exit Sub
        If (Var_declare.STATUS2(Header.ReadNo1) And manuauto_bit) = 0 Then Exit Sub
        Dim nKmk As Integer
        nKmk = 103
        '再設定欄初期化
        Subdisp_set.txtMin.Visible = False
        Subdisp_set.txtSec.Visible = False
        Subdisp_set.txtSetDisp.Visible = True
        '追加
        Subdisp_set.lblNiten.Visible = False
        ' The unit text here is always "%", unlike the other handlers, which take it from a label.
        Subdisp_set.lblValue.Text = Header.MakeText(CShort(nKmk), CShort(Var_declare.DataRD(Header.ReadNo1, nKmk - 1))) & " " & "%"        '出力値表示
        Subdisp_set.lblRange.Text = Header.MakeHani(CUShort(nKmk))
        Subdisp_set.cmdTen.Enabled = Var_declare.OCK.SHI.DigitSet <> 0     '数字うちこみボタン
        Subdisp_set.txtValue.Text = Var_declare.DataRD(Header.ReadNo1, nKmk - 1).ToString      '現在値を再設定欄へ
        Subdisp_set.txtSetDisp.Text = Header.MakeText(CShort(nKmk), CShort(Var_declare.DataRD(Header.ReadNo1, nKmk - 1)), 1)
        Subdisp_set.txtnCom.Text = nKmk.ToString
        Subdisp_set.cmdSign.Enabled = IIf(Var_declare.OCK.SHI.LowSet >= 0, False, True) '符号変更ボタン追加
        Subdisp_set.txtSetDisp.Select()
        Subdisp_set.txtSetDisp.Modified = True
        Subdisp_set.cmdtimebut.Enabled = False
        Subdisp_set.Show()
    End Sub
#End Region

#Region " BCSoffボタン組 "
    ''' <summary>
    ''' Shared handler for the BCS buttons; the item number comes from the sender's name. Group 0
    ''' items open the numeric dialog in one of two layouts, chosen by bit &amp;H2000 of Com_Sbt:
    ''' minutes and seconds, or a single value. Every other group opens the selection dialog.
    ''' </summary>
    Private Sub BCSButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim nTHI As UShort          '補正変数データのテーブルＮｏに１を加えてます
        Dim nGrp As Short              '取得した単位情報

        If Var_declare.onlining_error(Header.ReadNo1) Then
            MsgBox(My.Resources.msgbox061, , My.Resources.msg000)
            If (Var_declare.MonStat And 8) <> 0 Then
                ' After the error message, Timer_SS(1) is called only when bit value 8 of MonStat
                ' is set.
                Header.Timer_SS(1)
            End If
            Exit Sub
        End If
        '呼び出されたボタン名の8文字目から3文字を数字にして取得
        ' Mid is one-based: characters 8 to 10 of the button name become the item number, e.g.
        ' "045" gives 45. Button 118 is then handled as item 141.
        nTHI = CUShort(Val(Mid(CType(sender, Button).Name, 8, 3)))
        If nTHI = 118 Then nTHI = 141
        ' The unit label of button 118 (item 141) is the last one, BCSLbl(117).
        Dim unitLbl As Label = BCSLbl(Math.Min(nTHI, 118) - 1)

        ' ParaChk runs for the unit before its Com_Sbt entry is read.
        Header.ParaChk(Header.ReadNo1)

        'Targetテーブルに設定されてるパラメータデータの取り出し
        nGrp = CShort(Header.RollRight(Var_declare.Com_Sbt(nTHI) And &H1F00&, 8))

        '↓番号の大きめのほうから書いてないと選択できなくなるので注意！！
        Select Case nGrp
            ' The display-text group is bits 8 to 12 of Com_Sbt, range 0 to 31; e.g. &H0300 gives 3.
            ' Only group 0 opens the numeric dialog; every other group opens the selection dialog.
            Case 0
                ' The numeric dialog is closed and chart_set is cleared before the dialog is
                ' filled again for this item.
                Subdisp_set.Close()
                Var_declare.chart_set = 0
                ' Masking with &H2000 leaves only 0 or &H2000, so exactly one of the two cases
                ' below runs.
                Select Case (Var_declare.Com_Sbt(nTHI) And &H2000&)
                    'ﾊﾟﾙｽ幅タイプの設定
                    '刻みは１秒    分と秒にわけて表示しておかないと、設定できない    
                    Case Is = &H2000&
                        Subdisp_set.txtMin.Visible = True
                        Subdisp_set.txtSec.Visible = True
                        Subdisp_set.txtSetDisp.Visible = False
                        '追加
                        Subdisp_set.lblNiten.Visible = True

                        ' Items 7, 10, 13 and so on up to 31, every third item, are the only ones
                        ' that accept -1 and get the time button.
                        If nTHI = 7 Or nTHI = 10 Or nTHI = 13 Or nTHI = 16 Or nTHI = 19 Or nTHI = 22 Or nTHI = 25 Or nTHI = 28 _
                        Or nTHI = 31 Then

                            ' A stored -1 is shown as dashes instead of a time, and the raw -1
                            ' goes to txtValue.
                            If Var_declare.DataRD(Header.ReadNo1, nTHI - 1) = -1 Then
                                Subdisp_set.lblValue.Text = "---- " & unitLbl.Text
                                Subdisp_set.txtValue.Text = CStr(-1)
                                Subdisp_set.txtMin.Text = "--"          '分
                                Subdisp_set.txtSec.Text = "--"              '秒
                            Else
                                Subdisp_set.lblValue.Text = Header.MakeText(CShort(nTHI), Var_declare.DataRD(Header.ReadNo1, nTHI - 1)) & " " & unitLbl.Text
                                ' Seconds are split for display: 125 gives 125 \ 60 = 2 as "02"
                                ' minutes and 125 Mod 60 = 5 as "05" seconds.
                                Subdisp_set.txtMin.Text = Format(Var_declare.DataRD(Header.ReadNo1, nTHI - 1) \ 60, "00")          '分
                                Subdisp_set.txtSec.Text = Format(Var_declare.DataRD(Header.ReadNo1, nTHI - 1) Mod 60, "00")              '秒
                                Subdisp_set.txtValue.Text = Var_declare.DataRD(Header.ReadNo1, nTHI - 1).ToString   'データテーブルからとりだし
                            End If
                            ' The time button is enabled only for the items listed above; all
                            ' other time items disable it.
                            Subdisp_set.cmdtimebut.Enabled = True
                        Else
                            Subdisp_set.lblValue.Text = Header.MakeText(CShort(nTHI), Var_declare.DataRD(Header.ReadNo1, nTHI - 1)) & " " & unitLbl.Text
                            Subdisp_set.txtMin.Text = Format(Var_declare.DataRD(Header.ReadNo1, nTHI - 1) \ 60, "00")          '分
                            Subdisp_set.txtSec.Text = Format(Var_declare.DataRD(Header.ReadNo1, nTHI - 1) Mod 60, "00")              '秒
                            Subdisp_set.txtValue.Text = Var_declare.DataRD(Header.ReadNo1, nTHI - 1).ToString   'データテーブルからとりだし
                            Subdisp_set.cmdtimebut.Enabled = False
                        End If

                        Subdisp_set.lblRange.Text = Header.MakeHani(nTHI)     '補正範囲取得
                        Subdisp_set.txtnCom.Text = nTHI.ToString
                        ' Time items never get the sign or ten-key button, and input starts in the
                        ' minutes box.
                        Subdisp_set.cmdSign.Enabled = False
                        Subdisp_set.cmdTen.Enabled = False
                        Subdisp_set.txtMin.Select()
                        Subdisp_set.txtMin.Modified = True

                        'BinaryＯＮ－ＯＦＦタイプ(ブザー=パラメータ番号39/断線警報時のBI出力=パラメータ番号51/)
                    Case Is = &H0

                        Subdisp_set.txtMin.Visible = False
                        Subdisp_set.txtSec.Visible = False
                        Subdisp_set.txtSetDisp.Visible = True
                        '追加
                        Subdisp_set.lblNiten.Visible = False

                        ' For items 39 and 51 a stored 0 is shown as "0.5" in the label and in
                        ' both boxes.
                        If nTHI = 39 Or nTHI = 51 Then
                            '追加
                            If Var_declare.DataRD(Header.ReadNo1, nTHI - 1) = 0 Then
                                Subdisp_set.lblValue.Text = "0.5" & " " & unitLbl.Text
                                Subdisp_set.txtValue.Text = "0.5"   'データテーブルからとりだし
                                Subdisp_set.txtSetDisp.Text = "0.5"
                            Else
                                Subdisp_set.lblValue.Text = Header.MakeText(CShort(nTHI), Var_declare.DataRD(Header.ReadNo1, nTHI - 1)) & " " & unitLbl.Text
                                Subdisp_set.txtValue.Text = Var_declare.DataRD(Header.ReadNo1, nTHI - 1).ToString   'データテーブルからとりだし
                                Subdisp_set.txtSetDisp.Text = Header.MakeText(CShort(nTHI), Var_declare.DataRD(Header.ReadNo1, nTHI - 1), 1)
                            End If
                            Subdisp_set.lblRange.Text = Header.MakeHani(nTHI)     '補正範囲取得
                            ' For items 39 and 51 the ten-key button is enabled whatever DigitSet
                            ' holds.
                            Subdisp_set.cmdTen.Enabled = True
                        Else
                            ' Item 1 reads its value at index 1, while every other item here reads
                            ' index nTHI - 1.
                            If nTHI = 1 Then
                                Subdisp_set.lblValue.Text = Header.MakeText(CShort(nTHI), Var_declare.DataRD(Header.ReadNo1, nTHI)) & " " & unitLbl.Text
                                Subdisp_set.lblRange.Text = Header.MakeHani(nTHI)     '補正範囲取得
                                Subdisp_set.cmdTen.Enabled = Var_declare.OCK.SHI.DigitSet <> 0
                                Subdisp_set.txtValue.Text = Var_declare.DataRD(Header.ReadNo1, nTHI).ToString  'データテーブルからとりだし
                                Subdisp_set.txtSetDisp.Text = Header.MakeText(CShort(nTHI), Var_declare.DataRD(Header.ReadNo1, nTHI), 1)
                            Else
                                Subdisp_set.lblValue.Text = Header.MakeText(CShort(nTHI), Var_declare.DataRD(Header.ReadNo1, nTHI - 1)) & " " & unitLbl.Text
                                Subdisp_set.lblRange.Text = Header.MakeHani(nTHI)     '補正範囲取得
                                Subdisp_set.cmdTen.Enabled = Var_declare.OCK.SHI.DigitSet <> 0
                                Subdisp_set.txtValue.Text = Var_declare.DataRD(Header.ReadNo1, nTHI - 1).ToString  'データテーブルからとりだし
                                Subdisp_set.txtSetDisp.Text = Header.MakeText(CShort(nTHI), Var_declare.DataRD(Header.ReadNo1, nTHI - 1), 1)
                            End If

                        End If
                        Subdisp_set.txtnCom.Text = nTHI.ToString
                        '追加
                        If nTHI = 103 Then '2.03追加
                            Subdisp_set.cmdSign.Enabled = True
                        Else
                            Subdisp_set.cmdSign.Enabled = IIf(Var_declare.OCK.SHI.LowSet >= 0, False, True) '符号変更ボタン追加
                        End If
                        Subdisp_set.txtSetDisp.Select()
                        Subdisp_set.txtSetDisp.Modified = True
                        Subdisp_set.cmdtimebut.Enabled = False
                End Select
                ' SetNo records the unit being edited; only this numeric path sets it.
                Header.SetNo = Header.ReadNo1
                Subdisp_set.Show()
            Case Else
                ' Same sequence as progset, but for the clicked item: close the selection dialog,
                ' fill it, close a visible numeric dialog under the flag, then show it.
                SubDisp_Select.Close()
                SubDisp_Select.TxtValue.Text = Var_declare.DataRD(Header.ReadNo1, nTHI - 1)
                SubDisp_Select.GrBoxName.Text = Header.MakeHani(nTHI)
                SubDisp_Select.TxtnCom.Text = nTHI.ToString
                If Subdisp_set.Visible = True Then
                    Var_declare.closesubdisp_set_flg = True '2.50
                    Subdisp_set.Close()
                    Var_declare.closesubdisp_set_flg = False '2.50
                End If
                SubDisp_Select.Show()
        End Select

    End Sub
#End Region

End Class

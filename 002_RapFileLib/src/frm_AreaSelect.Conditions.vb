' Collects the area, date range and output options for a conversion run, and saves them to the INI
' settings when Button4 is clicked. The event handlers keep the controls consistent with each
' other. The all-area box swaps the four range boxes between "*" and the pIdoSt family of values.
' The output-type combo shows or hides option controls, and at index 3 it opens frm_SetupMesh
' modally. Button3 opens frm_IdoKeido. Both dialogs exchange data through shared globals:
' gOk_CancelFlag is read after ShowDialog returns, and the glblIdoSt family carries the range into
' and out of frm_IdoKeido.
Partial Public Class frm_AreaSelect
    Inherits System.Windows.Forms.Form

#Region "Main Routine"

    ''' <summary>
    ''' Read only by Get_Ido_Keido_Counts, through its gIdo_XYData, gKeido_XYData and count members;
    ''' each form instance creates its own.
    ''' </summary>
    Dim clsRapFile      As New RapFileControl
    Dim clsCommon       As New clsComParameter

    ''' <summary>
    ''' Checking writes the "*" wildcard into all four range boxes. Unchecking reloads them from
    ''' pIdoSt, pIdoEd, pKeidoSt and pKeidoEd, so anything typed into the boxes is overwritten
    ''' either way.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllArea.CheckedChanged
        If chkAllArea.Checked = True Then
            txtIdoSt.Text = "*"
            txtIdoEd.Text = "*"

            txtKeidoSt.Text = "*"
            txtKeidoEd.Text = "*"

            toolLblMsg1.Text = "すべてが設定されました。"
        Else
            txtIdoSt.Text = pIdoSt.ToString
            txtIdoEd.Text = pIdoEd.ToString

            txtKeidoSt.Text = pKeidoSt.ToString
            txtKeidoEd.Text = pKeidoEd.ToString

            toolLblMsg1.Text = "個別設定に変更しました。"
        End If
        ' Pumps pending messages so the new texts repaint at once.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Saves the settings in two INI writes, system keys first and data keys second, then closes
    ''' the form. No input is validated on this path.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim INI_AllArea$ = ""
        Dim INI_DateSt$ = ""
        Dim INI_DateEd$ = ""
        Dim INI_OutType$ = CStr(cmbOutType.SelectedIndex)
        Dim INI_TimeSeries As String = "0"

        ' The default is "0", which chkSaveNoDir also maps to. The Keido test runs second, so it
        ' would win if both boxes were checked, although the checkbox handlers keep them
        ' exclusive.
        If chkSaveIdoDir.Checked = True Then INI_TimeSeries = "1"
        If chkSaveKeidoDir.Checked = True Then INI_TimeSeries = "2"

        IniFile.WriteIniSystem_Key(txtDir.Text, txtSubFile.Text, txtDir2.Text, INI_OutType, INI_TimeSeries)

        Dim INI_Japan2World$ = "0"
        If chkJapan2World.Checked = True Then INI_Japan2World$ = "1"
        Dim INI_DelFlag$ = "0"
        If chkDelFlag.Checked = True Then INI_DelFlag$ = "1"
        ' Joins the trimmed year, month and day texts with "/" and no padding, so 2010, 1, 1 is
        ' stored as "2010/1/1".
        INI_DateSt$ = cmbSt1.Text.Trim() & "/" & cmbSt2.Text.Trim() & "/" & cmbSt3.Text.Trim()
        INI_DateEd$ = cmbEd1.Text.Trim() & "/" & cmbEd2.Text.Trim() & "/" & cmbEd3.Text.Trim()
        ' When this is "1", the range boxes hold "*" and are written unchanged below.
        INI_AllArea$ = "0"
        If chkAllArea.Checked = True Then INI_AllArea$ = "1"

        IniFile.WriteIniData_Key(txtDIdo.Text, txtDKeido.Text, INI_Japan2World, INI_DelFlag, INI_DateSt, INI_DateEd, INI_AllArea, txtIdoSt.Text, txtIdoEd.Text, txtKeidoSt.Text, txtKeidoEd.Text)

        ' Closing happens only after both writes return.
        Me.Close()
    End Sub
    Private Sub cmbOutType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOutType.SelectedIndexChanged
        ' Every type uses the date and area entry; the mesh type below disables what it does not.
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        ' Indexes 0 to 2 only toggle visibility; index 3 also runs the mesh dialog and may disable
        ' the group boxes.
        If cmbOutType.SelectedIndex = 0 Then 'DataBase
            txtDIdo.Visible = False
            txtDKeido.Visible = False
            lblIdo.Visible = False
            lblKeido.Visible = False
            chkSaveNoDir.Visible = False
            chkSaveIdoDir.Visible = False
            chkSaveKeidoDir.Visible = False

            lblMeshType.Visible = False

        ElseIf cmbOutType.SelectedIndex = 1 Then 'GridData
            txtDIdo.Visible = False
            txtDKeido.Visible = False
            lblIdo.Visible = False
            lblKeido.Visible = False
            chkSaveNoDir.Visible = True
            chkSaveIdoDir.Visible = True
            chkSaveKeidoDir.Visible = True

            lblMeshType.Visible = False

        ElseIf cmbOutType.SelectedIndex = 2 Then 'Japan2World
            txtDIdo.Visible = True
            txtDKeido.Visible = True
            lblIdo.Visible = True
            lblKeido.Visible = True
            chkSaveNoDir.Visible = False
            chkSaveIdoDir.Visible = False
            chkSaveKeidoDir.Visible = False

            lblMeshType.Visible = False
        ElseIf cmbOutType.SelectedIndex = 3 Then 'japan to MeshDatabase
            txtDIdo.Visible = False
            txtDKeido.Visible = False
            lblIdo.Visible = False
            lblKeido.Visible = False
            toolLblMsg1.Text = "[基準地域メッシュ(1/2/3次)単位時系列]が選択されました。"
            ' Reset before the dialog so that a True left over from an earlier dialog, such as
            ' Button3's, is not read as this dialog's OK.
            gOk_CancelFlag = False
            Dim frmChk As Form = New frm_SetupMesh

            ' The main form is minimized while the modal dialog is open and restored afterwards.
            Me.WindowState = FormWindowState.Minimized
            frmChk.ShowInTaskbar = False

            frmChk.ShowDialog()

            Me.WindowState = FormWindowState.Normal
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' explicitly.
            frmChk.Dispose()

            ' Both branches disable GroupBox2 and label the mesh type from gDEF_MESH_TYPE. On OK a
            ' confirmation message is shown; on cancel the message is cleared, but the stored type
            ' is still displayed. A value outside 1 to 3, such as 0, also disables GroupBox1.
            If gOk_CancelFlag = True Then
                GroupBox1.Enabled = True
                GroupBox2.Enabled = False
                lblMeshType.Visible = True
                lblMeshType.Text = ""
                If gDEF_MESH_TYPE = 1 Then
                    lblMeshType.Text = "( 1次メッシュ )"
                    toolLblMsg1.Text = "1次メッシュが設定されました。"

                ElseIf gDEF_MESH_TYPE = 2 Then
                    lblMeshType.Text = "( 2次メッシュ )"
                    toolLblMsg1.Text = "2次メッシュが設定されました。"
                ElseIf gDEF_MESH_TYPE = 3 Then
                    lblMeshType.Text = "( 3次メッシュ )"
                    toolLblMsg1.Text = "3次メッシュが設定されました。"
                Else
                    GroupBox1.Enabled = False
                    toolLblMsg1.Text = "メッシュが設定されておりません。"
                End If
            Else
                GroupBox1.Enabled = True
                GroupBox2.Enabled = False
                lblMeshType.Visible = True
                lblMeshType.Text = ""
                If gDEF_MESH_TYPE = 1 Then
                    lblMeshType.Text = "( 1次メッシュ )"
                    toolLblMsg1.Text = ""
                ElseIf gDEF_MESH_TYPE = 2 Then
                    lblMeshType.Text = "( 2次メッシュ )"
                    toolLblMsg1.Text = ""
                ElseIf gDEF_MESH_TYPE = 3 Then
                    lblMeshType.Text = "( 3次メッシュ )"
                    toolLblMsg1.Text = ""
                Else
                    GroupBox1.Enabled = False
                    toolLblMsg1.Text = "メッシュが設定されておりません。"
                End If


            End If
        Else
            ' Reached for any other index, including -1 when nothing is selected, and hides every
            ' extra control as DataBase does.
            txtDIdo.Visible = False
            txtDKeido.Visible = False
            lblIdo.Visible = False
            lblKeido.Visible = False
            chkSaveNoDir.Visible = False
            chkSaveIdoDir.Visible = False
            chkSaveKeidoDir.Visible = False

            lblMeshType.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' "RAP" shows and checks chkJapan2World. "CSV" unchecks and hides it and clears chkDelFlag.
    ''' Any other text leaves both boxes as they are.
    ''' </summary>
    Private Sub txtSubFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSubFile.SelectedIndexChanged
        If txtSubFile.Text.Trim = "RAP" Then
            chkJapan2World.Visible = True
            chkJapan2World.Checked = True
        ElseIf txtSubFile.Text.Trim = "CSV" Then
            chkJapan2World.Checked = False
            chkJapan2World.Visible = False
            chkDelFlag.Checked = False
        End If
    End Sub


    ''' <summary>
    ''' Each loop starts at index 0 and stops at the first element that fails its test, so it keeps
    ''' the last index of the leading run that passes. For Ido, with data 36.0, 35.5, 35.0, 34.5,
    ''' start 35.5 and end 35.0, the result is Ist=1 and Ied=2, giving a count of 2. The result
    ''' matches a position only when gIdo_XYData descends and gKeido_XYData ascends.
    ''' </summary>
    Private Sub Get_Ido_Keido_Counts(ByVal aIdo_Start As Double, ByVal aKeido_Start As Double, ByVal aIdo_End As Double, ByVal aKeido_End As Double)
        Dim i As Integer
        Dim Ist As Integer
        Dim Ied As Integer
        Dim Kst As Integer
        Dim Ked As Integer
        Dim ix As Integer
        Dim kx As Integer
        Try
            Ist = 0
            For i = 0 To clsRapFile.gIdo_Cnt - 1
                If clsRapFile.gIdo_XYData(i) >= aIdo_Start Then
                    Ist = i
                Else
                    Exit For
                End If
                System.Windows.Forms.Application.DoEvents()
            Next i
            Ied = 0
            For i = 0 To clsRapFile.gIdo_Cnt - 1
                ' The 1e-9 tolerance keeps an element equal to the end value included despite
                ' floating-point error.
                If clsRapFile.gIdo_XYData(i) >= (aIdo_End - 0.000000001) Then
                    Ied = i
                Else
                    Exit For
                End If
                System.Windows.Forms.Application.DoEvents()
            Next i
            Kst = 0
            For i = 0 To clsRapFile.gKeido_Cnt - 1
                ' This mirrors the Ido test in the opposite direction: an element passes while it
                ' is at most the start value.
                If clsRapFile.gKeido_XYData(i) <= aKeido_Start Then
                    Kst = i
                Else
                    Exit For
                End If
                System.Windows.Forms.Application.DoEvents()
            Next i
            Ked = 0
            For i = 0 To clsRapFile.gKeido_Cnt - 1

                If clsRapFile.gKeido_XYData(i) <= (aKeido_End + 0.000000001) Then
                    Ked = i
                Else
                    Exit For
                End If
                System.Windows.Forms.Application.DoEvents()
            Next i

            ' The ends are inclusive, hence the +1. If the first element fails a test, that index
            ' stays 0.
            ix = Ied - Ist + 1
            kx = Ked - Kst + 1

            txtIdoCnt.Text = ix.ToString.Trim
            txtKeidoCnt.Text = kx.ToString.Trim
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' The trimmed range boxes are copied into the shared globals for frm_IdoKeido. The edited
    ''' values are copied back only if gOk_CancelFlag is True after the dialog closes.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim frmChk As Form = New frm_IdoKeido
        glblIdoSt = txtIdoSt.Text.Trim
        glblIdoEd = txtIdoEd.Text.Trim
        glblKeidoSt = txtKeidoSt.Text.Trim
        glblKeidoEd = txtKeidoEd.Text.Trim
        System.Windows.Forms.Application.DoEvents()
        gLocationXY = Me.Location
        frmChk.ShowDialog()

        If gOk_CancelFlag <> True Then
            System.Windows.Forms.Application.DoEvents()
            frmChk.Dispose()
            Exit Sub
        Else
            txtIdoSt.Text = glblIdoSt.Trim
            txtIdoEd.Text = glblIdoEd.Trim
            txtKeidoSt.Text = glblKeidoSt.Trim
            txtKeidoEd.Text = glblKeidoEd.Trim
            System.Windows.Forms.Application.DoEvents()
            frmChk.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Changing the year resets the start to 1/1 and the end to 12/31 of the same year, so 2015
    ''' gives 2015/1/1 to 2015/12/31. Non-numeric text makes CInt throw, and the Catch shows the
    ''' same start-date message.
    ''' </summary>
    Private Sub cmbSt1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSt1.SelectedIndexChanged
        Try
            toolLblMsg1.Text = ""
            ' The check uses the current month and day before they are reset. An invalid day
            ' already in the boxes, such as February 30, therefore blocks the reset.
            If clsCommon.IsDate(CInt(cmbSt1.Text), CInt(cmbSt2.Text), CInt(cmbSt3.Text)) = False Then
                toolLblMsg1.Text = "開始日付が正しくありません。"
                cmbSt3.Focus()
                Exit Sub
            End If
            cmbSt2.Text = "1"
            cmbSt3.Text = "1"
            cmbEd1.Text = cmbSt1.Text.Trim
            cmbEd2.Text = "12"
            cmbEd3.Text = "31"
        Catch ex As Exception
            toolLblMsg1.Text = "開始日付が正しくありません。"
            cmbSt3.Focus()
        End Try
    End Sub

    Private Sub cmbSt2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSt2.SelectedIndexChanged
        Dim iDays As Integer
        Try
            toolLblMsg1.Text = ""
            If clsCommon.IsDate(CInt(cmbSt1.Text), CInt(cmbSt2.Text), CInt(cmbSt3.Text)) = False Then
                toolLblMsg1.Text = "開始日付が正しくありません。"
                cmbSt3.Focus()
                Exit Sub
            End If
            ' DaysInMonth handles leap years, so 2016 and month 2 set the end date to 2016/2/29.
            iDays = System.DateTime.DaysInMonth(CInt(cmbSt1.Text.Trim), CInt(cmbSt2.Text.Trim))
            cmbEd1.Text = cmbSt1.Text.Trim
            cmbEd2.Text = cmbSt2.Text.Trim
            cmbEd3.Text = iDays.ToString.Trim
        Catch ex As Exception
            toolLblMsg1.Text = "開始日付が正しくありません。"
            cmbSt3.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' The day box only validates; it does not change the end date.
    ''' </summary>
    Private Sub cmbSt3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSt3.SelectedIndexChanged
        Try
            toolLblMsg1.Text = ""
            If clsCommon.IsDate(CInt(cmbSt1.Text), CInt(cmbSt2.Text), CInt(cmbSt3.Text)) = False Then
                toolLblMsg1.Text = "開始日付が正しくありません。"
                cmbSt3.Focus()
            End If
        Catch ex As Exception
            toolLblMsg1.Text = "開始日付が正しくありません。"
            cmbSt3.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Only the end date's own validity is checked; it is not compared with the start date.
    ''' </summary>
    Private Sub cmbEd1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEd1.SelectedIndexChanged
        Try
            toolLblMsg1.Text = ""
            If clsCommon.IsDate(CInt(cmbEd1.Text), CInt(cmbEd2.Text), CInt(cmbEd3.Text)) = False Then
                toolLblMsg1.Text = "終了日付が正しくありません。"
                cmbEd3.Focus()
            End If
        Catch ex As Exception
            toolLblMsg1.Text = "終了日付が正しくありません。"
            cmbEd3.Focus()
        End Try
    End Sub


    ''' <summary>
    ''' Toggles the shared gEXEC_Stop_Flag, and a red label shows the stop request while it is set.
    ''' </summary>
    Private Sub chkStop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStop.CheckedChanged
        If chkStop.Checked = True Then
            lblMsg03.ForeColor = Color.Red
            lblMsg03.Text = "抽出変換を中止します。"
            gEXEC_Stop_Flag = True
        Else
            lblMsg03.ForeColor = Color.Black
            lblMsg03.Text = ""
            gEXEC_Stop_Flag = False
        End If
        Application.DoEvents()


    End Sub
    ''' <summary>
    ''' The three save boxes are mutually exclusive: checking one clears the other two. Unchecking
    ''' never checks another box, so all three can be off, which Button4 saves as "0". A cleared box
    ''' raises its own handler with Checked False, which does nothing, so there is no recursion.
    ''' </summary>
    Private Sub chkSaveNoDir_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaveNoDir.CheckedChanged
        If chkSaveNoDir.Checked = True Then
            chkSaveIdoDir.Checked = False
            chkSaveKeidoDir.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Same exclusivity rule as chkSaveNoDir.
    ''' </summary>
    Private Sub chkSaveIdoDir_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaveIdoDir.CheckedChanged
        If chkSaveIdoDir.Checked = True Then
            chkSaveKeidoDir.Checked = False
            chkSaveNoDir.Checked = False

        End If
    End Sub
    ''' <summary>
    ''' Same exclusivity rule as chkSaveNoDir.
    ''' </summary>
    Private Sub chkSaveKeidoDir_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaveKeidoDir.CheckedChanged
        If chkSaveKeidoDir.Checked = True Then
            chkSaveIdoDir.Checked = False
            chkSaveNoDir.Checked = False

        End If
    End Sub
#End Region

End Class

' Loads the ApplicationSetup record from the configuration SQLite database into the form. The user
' can edit the company name, application name, file path, data-caching flag and two logo images,
' and the edits are written back. Loading is deferred: the Load handler only enables Timer1, and
' its tick handler runs the query behind a please-wait control, which the Refresh button triggers
' again. The table loaded there is the baseline that the Update handler compares against, writing
' one audit-trail entry per changed field. Logos are resized into fixed files under the Logo
' folder beside the executable, and the picture boxes point at those files.
Imports System.Data.SQLite
Imports AldeBex_Class.modSQLite
Imports AldeBex_Class.modProjectFuntion
Imports AldeBex_Functions.modGeneralFunctions
Imports System.Text
Imports System.IO
Public Class Application_Setup

    Dim myReader As SQLiteDataReader
    ''' <summary>
    ''' MyDisplayDataTable holds the rows read in Timer1_Tick, and row 0 is the pre-edit baseline
    ''' for audit comparisons, so it must be loaded before cmdUpdate_Click runs.
    ''' </summary>
    Dim myDatatable, MyDisplayDataTable As DataTable
    ''' <summary>
    ''' Please-wait overlay created on load and shown or hidden around the data load.
    ''' </summary>
    Dim frmWait As ucWait

    Private Sub Application_Setup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormSettings(Me)
        frmWait = AddPleaseWaitControl(Me)
        ' The timer defers the database read until after the form is shown, and Timer1_Tick
        ' switches the timer off on its first tick so the load runs once per enable.
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns True only when both name fields are non-blank after trimming; at the first blank
    ''' field it shows a message and returns False, leaving the form open for correction.
    ''' </summary>
    Private Function ValidateApplicationSetup() As Boolean
        ValidateApplicationSetup = False
        'CHECKING FOR BLANK FIELds

        If txtCompanyName.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER TIME COMPANY NAME", MsgBoxStyle.Information)
            txtCompanyName.Focus()
            Exit Function
        End If

        If txtApplicationName.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER TIME APPLICATION NAME", MsgBoxStyle.Information)
            txtCompanyName.Focus()
            Exit Function
        End If

        Return True
    End Function

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click

        ' Nothing is written unless both name fields pass validation.
        If ValidateApplicationSetup() = False Then Exit Sub

        ' Builds the UPDATE text by concatenation, passing each user-entered value and the login
        ' name through ReplaceStr1; the first combo entry maps to 'Y' and any other selection to
        ' 'N'.
        Dim SqlString As String = "Update ApplicationSetup " & _
            "Set  CompanyName='" & ReplaceStr1(txtCompanyName.Text.Trim) & "' " & _
            ",ApplicationName='" & ReplaceStr1(txtApplicationName.Text.Trim) & "' " & _
            ",FilePath = '" & ReplaceStr1(txtFilePath.Text.Trim) & "'" & _
             " ,DataCaching = '" & IIf(cmbDataCaching.SelectedIndex = 0, "Y", "N") & "'" & _
            " ,ModifedDate = '" & TranslateDateTime(Now.ToString) & "'" & _
            ",ModifedBy = '" & ReplaceStr1(strLoginName) & "'"

        ' The returned integer is checked for 1 both before auditing and before the plain success
        ' message further down.
        Dim intUpdated As Integer = UpdateSQLLiteTabelQuery(SqlString, strConfigDBName, True)
        If intUpdated = 1 Then

            'AUDIT TRAIl UPDATE

            If txtCompanyName.Text.Trim <> MyDisplayDataTable.Rows(0)("CompanyName") & "" Then
                ' Appending an empty string turns a DBNull baseline into "" so the comparison with
                ' the trimmed text works, and an entry is logged only when the two differ.
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Company Name", MyDisplayDataTable.Rows(0)("CompanyName") & "", txtCompanyName.Text.Trim, String.Empty)
            End If

            If txtApplicationName.Text.Trim <> MyDisplayDataTable.Rows(0)("ApplicationName") & "" Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Application Name", MyDisplayDataTable.Rows(0)("ApplicationName") & "", txtApplicationName.Text.Trim, String.Empty)
            End If

            If txtFilePath.Text.Trim <> MyDisplayDataTable.Rows(0)("FilePath") & "" Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "File Path", MyDisplayDataTable.Rows(0)("FilePath") & "", txtFilePath.Text.Trim, String.Empty)
            End If

            ' Recomputes the same Y/N flag that went into the UPDATE so it can be compared with
            ' the stored value.
            Dim strDataCaching As String = If(cmbDataCaching.SelectedIndex = 0, "Y", "N")
            If strDataCaching <> MyDisplayDataTable.Rows(0)("DataCaching") & "" Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Data Caching", MyDisplayDataTable.Rows(0)("DataCaching") & "", strDataCaching, String.Empty)
            End If


        End If


        ' When a pending Logo_Temp_L or Logo_Temp_R file exists, it replaces the matching final
        ' logo and the setup is reloaded through GetApplicationSetup. In this branch the success
        ' message follows the file work, and a file error shows its message instead.
        If File.Exists(Application.StartupPath & "\Logo\Logo_Temp_L.jpg") Or File.Exists(Application.StartupPath & "\Logo\Logo_Temp_R.jpg") Then
            Try
                If File.Exists(Application.StartupPath & "\Logo\Logo_Temp_L.jpg") Then
                    ' File.Move throws if the destination already exists, so the old logo is
                    ' deleted first.
                    If File.Exists(Application.StartupPath & "\Logo\Logo_L.jpg") Then
                        File.Delete(Application.StartupPath & "\Logo\Logo_L.jpg")
                    End If
                    File.Move(Application.StartupPath & "\Logo\Logo_Temp_L.jpg", Application.StartupPath & "\Logo\Logo_L.jpg")
                    File.Delete(Application.StartupPath & "\Logo\Logo_Temp_L.jpg")

                End If

                If File.Exists(Application.StartupPath & "\Logo\Logo_Temp_R.jpg") Then
                    If File.Exists(Application.StartupPath & "\Logo\Logo_R.jpg") Then
                        File.Delete(Application.StartupPath & "\Logo\Logo_R.jpg")
                    End If
                    File.Move(Application.StartupPath & "\Logo\Logo_Temp_R.jpg", Application.StartupPath & "\Logo\Logo_R.jpg")
                    File.Delete(Application.StartupPath & "\Logo\Logo_Temp_R.jpg")
                End If
                GetApplicationSetup()
                MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try
        ElseIf intUpdated = 1 Then
            ' Reached only when neither temporary logo file exists.
            MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)

        End If
    End Sub

    ''' <summary>
    ''' Draws the source image onto a new bitmap and saves it as newPath\newFileName with a quality
    ''' parameter of 100. The bitmap is maximumWidth by maximumHeight, or exactly the scaled size
    ''' when the ratio is kept without padding. With enforceRatio False the image is stretched to
    ''' fill the maximum box.
    ''' </summary>
    Public Sub ResizeImage(ByVal originalPath As String, ByVal originalFileName As String, ByVal newPath As String, ByVal newFileName As String, ByVal maximumWidth As Int32, _
                          ByVal maximumHeight As Int32, ByVal enforceRatio As Boolean, ByVal addPadding As Boolean)
        ' Backslashes are converted to the platform separator so the same path strings work where
        ' the separator differs.
        Dim originalImage As Image = Image.FromFile(originalPath.Replace("\", IO.Path.DirectorySeparatorChar))

        Dim encoders As System.Drawing.Imaging.ImageCodecInfo() = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
        Dim Params As New System.Drawing.Imaging.EncoderParameters(1)
        Params.Param(0) = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, 100L)

        Dim destinationWidth As Int32 = maximumWidth
        Dim destinationHeight As Int32 = maximumHeight
        Dim imageWidth As Int32 = maximumWidth
        Dim imageHeight As Int32 = maximumHeight

        'Declaring the padding variables which will be used
        'if the padding option is chosen
        Dim padLeft As Int32 = 0
        Dim padTop As Int32 = 0

        Try
            If enforceRatio = True Then
                Dim scale As Double

                ' Example: a 400x100 source into a 100x50 box gives scaleWidth 0.25 and
                ' scaleHeight 0.5; the smaller value, 0.25, is chosen, so the drawn size is
                ' 100x25.
                Dim scaleWidth As Double = CType(maximumWidth, Double) / CType(originalImage.Width, Double)
                Dim scaleHeight As Double = CType(maximumHeight, Double) / CType(originalImage.Height, Double)

                'Apply the smaller of the two scales so the new image
                'fits within the maximum dimensions without cropping
                If scaleHeight < scaleWidth Then
                    scale = scaleHeight
                Else
                    scale = scaleWidth
                End If

                'Getting the destination height, this ensures that
                'if an image is landscape the height will be adjusted
                'to keep the image from looking squashed
                destinationHeight = CType(originalImage.Height * scale, Int32)

                'Getting the destination width, this ensures that
                'if an image is portrait the width will be adjusted
                'to keep the image from looking squashed
                destinationWidth = CType(originalImage.Width * scale, Int32)

                If addPadding = True Then
                    ' Padding centres the scaled image in the full box. Continuing the example,
                    ' padLeft is 0 and padTop is (50-25)/2 = 12.5, which CType rounds half-to-even
                    ' to 12, so the image is drawn at (0,12) on a 100x50 bitmap.
                    padLeft = CType((maximumWidth - (originalImage.Width * scale)) / 2, Int32)
                    padTop = CType((maximumHeight - (originalImage.Height * scale)) / 2, Int32)
                Else
                    ' Without padding the bitmap shrinks to exactly the scaled size, so no margin
                    ' is left.
                    imageWidth = destinationWidth
                    imageHeight = destinationHeight
                End If
            End If

            Dim thumbnailBitmap As New Bitmap(imageWidth, imageHeight)

            Dim thumbnailGraph As Graphics = Graphics.FromImage(thumbnailBitmap)

            If enforceRatio = True AndAlso addPadding = True Then
                ' The white fill is only needed when padding leaves margins that the drawn image
                ' does not cover.
                thumbnailGraph.Clear(Color.White)
            End If
            thumbnailGraph.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            thumbnailGraph.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
            thumbnailGraph.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality
            thumbnailGraph.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality

            thumbnailGraph.DrawImage(originalImage, padLeft, padTop, destinationWidth, destinationHeight)
            ' Saves with the encoder at index 1 of the GetImageEncoders array, using the quality
            ' parameter set above.
            thumbnailBitmap.Save((newPath & "\" & newFileName).Replace("\", IO.Path.DirectorySeparatorChar), encoders(1), Params)

            thumbnailGraph.Dispose()
            originalImage.Dispose()

        Catch ex As Exception
            ' Errors are reported here and not rethrown, so the browse handlers still point their
            ' picture box at the target path afterwards.
            MsgBox(ex.Message, MsgBoxStyle.Information)
        Finally

        End Try

    End Sub


    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Switching the timer off first means each enable produces exactly one load.
        Timer1.Enabled = False

        DisplayPleaseWaitControl(frmWait, True)
        Delay(1)

        Try
            MyDisplayDataTable = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName, True)

            ' A Nothing result hides the wait control and leaves the fields unchanged; an empty
            ' table would instead throw on Rows(0) and be reported by the Catch.
            If IsNothing(MyDisplayDataTable) Then
                DisplayPleaseWaitControl(frmWait, False)
                Exit Sub
            End If

            txtCompanyName.Text = MyDisplayDataTable.Rows(0)("CompanyName") & String.Empty
            txtApplicationName.Text = MyDisplayDataTable.Rows(0)("ApplicationName") & String.Empty
            txtFilePath.Text = MyDisplayDataTable.Rows(0)("FilePath").ToString & ""
            ' 'Y' selects index 0, and anything else, including a null value, selects index 1,
            ' matching the mapping used when saving.
            cmbDataCaching.SelectedIndex = IIf(MyDisplayDataTable.Rows(0)("DataCaching").ToString = "Y", 0, 1)


            ' Picture boxes are pointed at the logo files only when they exist, so a missing file
            ' leaves the current ImageLocation in place.
            If File.Exists(Application.StartupPath & "\Logo\Logo_L.jpg") Then
                picLeftLogo.ImageLocation = Application.StartupPath & "\Logo\Logo_L.jpg"
            End If

            If File.Exists(Application.StartupPath & "\Logo\Logo_R.jpg") Then
                picRightLogo.ImageLocation = Application.StartupPath & "\Logo\Logo_R.jpg"
            End If

        Catch ex As Exception
            Delay(1)
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

        ' Also runs after the Catch, so the wait control is hidden on every path except the early
        ' Nothing exit, which hides it itself.
        DisplayPleaseWaitControl(frmWait, False)

    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click


        Dim ofd As New OpenFileDialog
        Dim strShortFileName As String
        Dim strStartApplicationpath As String = System.Windows.Forms.Application.ExecutablePath
        Dim strApplicationPath As String
        strApplicationPath = strStartApplicationpath.Substring(0, strStartApplicationpath.LastIndexOf(IO.Path.DirectorySeparatorChar))

        With ofd
            .ShowDialog()
            ' An empty FileName means the dialog was cancelled or nothing was chosen, and the
            ' current logo stays.
            If .FileName = String.Empty Then Exit Sub

            Try
                ' The existing left logo is deleted before the chosen image is resized into its
                ' place at 100x50, with the ratio kept and white padding.
                If File.Exists(Application.StartupPath & "\Logo\Logo_L.jpg") Then
                    File.Delete(Application.StartupPath & "\Logo\Logo_L.jpg")
                End If


                ResizeImage(ofd.FileName, ofd.SafeFileName, Application.StartupPath & "\Logo", "Logo_L.jpg", 100, 50, True, True)
                picLeftLogo.ImageLocation = Application.StartupPath & "\Logo\Logo_L.jpg"

                btnClearImage.Enabled = True

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try
        End With
    End Sub

    Private Sub btnRBrowse_Click(sender As Object, e As EventArgs) Handles btnRBrowse.Click


        Dim ofd As New OpenFileDialog
        Dim strShortFileName As String
        Dim strStartApplicationpath As String = System.Windows.Forms.Application.ExecutablePath
        Dim strApplicationPath As String
        strApplicationPath = strStartApplicationpath.Substring(0, strStartApplicationpath.LastIndexOf(IO.Path.DirectorySeparatorChar))

        With ofd
            .ShowDialog()
            If .FileName = String.Empty Then Exit Sub

            Try
                ' The existing right logo is deleted before the chosen image is resized into its
                ' place at 100x50, with the ratio kept and white padding.
                If File.Exists(Application.StartupPath & "\Logo\Logo_R.jpg") Then
                    File.Delete(Application.StartupPath & "\Logo\Logo_R.jpg")
                End If


                ResizeImage(ofd.FileName, ofd.SafeFileName, Application.StartupPath & "\Logo", "Logo_R.jpg", 100, 50, True, True)
                picRightLogo.ImageLocation = Application.StartupPath & "\Logo\Logo_R.jpg"

                btnClearImage.Enabled = True

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try
        End With
    End Sub

    Private Sub btnClearImage_Click(sender As Object, e As EventArgs) Handles btnClearImage.Click
        ' After confirmation, the left logo file is deleted and cleared from the picture box only
        ' if it exists, and then the right-logo buttons are enabled.
        If MsgBox("ARE YOU SURE YOU WANT TO DELETE LEFT LOGO APPLICATION", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        If File.Exists(Application.StartupPath & "\Logo\Logo_L.jpg") Then
            File.Delete(Application.StartupPath & "\Logo\Logo_L.jpg")
            picLeftLogo.ImageLocation = String.Empty
            picLeftLogo.Refresh()
            btnRBrowse.Enabled = True
            btnRClearImage.Enabled = True
        End If
    End Sub

    Private Sub btnRClearImage_Click(sender As Object, e As EventArgs) Handles btnRClearImage.Click
        ' After confirmation, the right logo file is deleted and cleared from the picture box only
        ' if it exists, and then the left-logo buttons are enabled.
        If MsgBox("ARE YOU SURE YOU WANT TO DELETE RIGHT LOGO APPLICATION", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        If File.Exists(Application.StartupPath & "\Logo\Logo_R.jpg") Then
            File.Delete(Application.StartupPath & "\Logo\Logo_R.jpg")
            picRightLogo.ImageLocation = String.Empty
            picRightLogo.Refresh()
            btnBrowse.Enabled = True
            btnClearImage.Enabled = True
        End If
    End Sub

    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        If MsgBox("ARE YOU SURE YOU WANT TO DISCARD CHANGES", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Discards unsaved edits by rerunning the timer-driven load, which overwrites the fields
        ' from the database.
        Timer1.Enabled = True
    End Sub

    Private Sub cmdFilePath_Click(sender As Object, e As EventArgs) Handles cmdFilePath.Click
        ' The text box changes only when the user confirms a folder with OK.
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            txtFilePath.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub txtFilePath_TextChanged(sender As Object, e As EventArgs) Handles txtFilePath.TextChanged

    End Sub
End Class

' Turns a CAEPIPE .mod file into a PIPESTRESS .fre file. The user picks the input and output
' paths, and the Transfer button first checks the license. It then validates and pre-creates the
' output and log files before the reader and writers run in sequence. Transfer reads a hanger CSV
' beside the input, then the mod file, then writes the fre and POSTR outputs, stopping at the
' first failed mod read or write. The license is released both by the exit button and when the
' form closes.
Imports System.IO

Partial Class frmTransfer
#Region "Events"
    Private Sub btnKP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                    Handles btnKP.Click

        ofdKP.Title = "Select CAEPIPE File"
        ofdKP.Filter = "CAEPIPE File(*.mod)|*.mod"
        ofdKP.DefaultExt = ".mod"
        ' Clearing the name first means a cancelled dialog leaves it empty, so the input box keeps
        ' its old value.
        ofdKP.FileName = ""
        ofdKP.CheckFileExists = True

        ofdKP.ShowDialog()

        If Not (ofdKP.FileName = "") Then
            txtKPfile.Text = ofdKP.FileName
        End If

        ' Emptying the output path lets the next mouse-up in that box derive it afresh from the
        ' new input name.
        txtPSfile.Text = ""

    End Sub

    Private Sub btnPS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                    Handles btnPS.Click

        sfdPS.Title = "Select PIPESTRESS File"
        sfdPS.Filter = "PIPESTRESS File(*.fre)|*.fre"
        sfdPS.DefaultExt = ".fre"
        sfdPS.FileName = ""

        sfdPS.ShowDialog()

        If Not (sfdPS.FileName = "") Then
            txtPSfile.Text = sfdPS.FileName
        End If

    End Sub

    Private Sub txtPSfile_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                    Handles txtPSfile.MouseUp

        If txtPSfile.Text = "" Then

            ' Runs only on an empty box, so a path the user chose is kept; for example
            ' C:\a\pipe.mod becomes C:\a\pipe.fre.
            txtPSfile.Text = System.IO.Path.ChangeExtension(txtKPfile.Text, "fre")

        End If

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        License.ReleaseLicense(Product)
        Me.Close()

    End Sub

    Private Sub btnUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnit.Click
        My.Forms.frmUnit.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs only after CheckInput has deleted and recreated the output and log files as empty.
    ''' </summary>
    Public Function Transfer()

        If (CheckInput() = False) Then
            Exit Function
        End If

        Initialize()

        ' Each run replaces these objects, so no state from an earlier translation is reused
        ' through them.
        ModFile = New KPMod

        FreFile = New PSFre

        read_write_file = New ReadWrite

        Dim bReturnStatus As Boolean
        bReturnStatus = True

        Dim hanger_file As String


        hanger_file = Path.ChangeExtension(txtKPfile.Text, "csv")

        ' The next line overwrites this result, so a missing or unreadable hanger CSV does not
        ' stop the translation.
        bReturnStatus = read_write_file.ReadHangerReport(hanger_file)

        bReturnStatus = read_write_file.ReadModFile(txtKPfile.Text)

        If (bReturnStatus = False) Then
            Exit Function
        End If

        bReturnStatus = read_write_file.WriteFreFile(txtPSfile.Text)

        If (bReturnStatus = False) Then
            Exit Function
        End If

        bReturnStatus = read_write_file.WritePOSTRFile(txtPSfile.Text)

        If (bReturnStatus = False) Then
            Exit Function
        End If

        Dim logFile As String

        ' This is the same name CheckInput creates; for example C:\a\pipe.fre gives
        ' C:\a\pipe_CPTOPS.log.
        logFile = Path.ChangeExtension(txtPSfile.Text, Nothing) & "_CPTOPS.log"

        ' Only the message differs by whether a first argument was given; both branches reset the
        ' progress bar.
        If arguments(0) <> "" Then

            MessageBox.Show("PIPESTREE input file created successfully. Refer the log file " + logFile + " for details", "CPTOPS")
            Transfer_Ins.pbCPTOPS.Value = 0

        Else

            MessageBox.Show("Caepipe-mod file has been successfully translated. Refer the log file " + logFile, "CPTOPS")

            Transfer_Ins.pbCPTOPS.Value = 0

        End If

    End Function

    Private Sub btnTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles btnTransfer.Click

        Dim strlic, Strmsg As String

        strlic = License.CheckLicense(Product, pcode)

        ' A reply containing "Error" is shown with its "Error," prefix removed; any other reply
        ' must still pass DecodeRetVal.
        If (strlic.IndexOf("Error") <> -1) Then

            MessageBox.Show(strlic.Replace("Error,", ""), Description, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            If License.DecodeRetVal(strlic) = False Then
                Exit Sub
            End If
        End If
        Transfer()


    End Sub

    Private Function CheckInput() As Boolean

        Dim sPath, sPath1 As String

        If (Len(txtKPfile.Text) = 0) Or _
        (Len(txtPSfile.Text) = 0) Then

            MsgBox("Enter all the necessary data and proceed.", MsgBoxStyle.Critical, product_name)
            CheckInput = False
            Exit Function

        End If

        If Not (File.Exists(txtKPfile.Text)) Then
            MsgBox("CAEPIPE mod File does not exist.", MsgBoxStyle.Critical, product_name)
            CheckInput = False
            Exit Function
        End If

        sPath = txtPSfile.Text

        ' The log path follows the same rule Transfer uses, so both report the same file.
        sPath1 = Path.ChangeExtension(sPath, Nothing) & "_CPTOPS.log"

        ' The old files are deleted first because FileMode.CreateNew below throws if a file
        ' already exists.
        If File.Exists(sPath) Then
            File.Delete(sPath)
        End If


        If File.Exists(sPath1) Then
            File.Delete(sPath1)
        End If

        Dim fs As FileStream = Nothing
        Dim fs1 As FileStream

        Try

            ' Creating both files up front checks that the folder exists and is writable before
            ' any translation work starts.
            fs = New FileStream(sPath, FileMode.CreateNew, FileAccess.Write)
            fs1 = New FileStream(sPath1, FileMode.CreateNew, FileAccess.Write)

        Catch ex As DirectoryNotFoundException

            MessageBox.Show("Invalid path for PIPESTRESS free format file.", product_name, MessageBoxButtons.OK, MessageBoxIcon.Error)

            CheckInput = False
            Exit Function

        Catch ex As Exception When TypeOf ex Is IOException Or TypeOf ex Is UnauthorizedAccessException

            If fs IsNot Nothing Then fs.Close()
            MessageBox.Show(ex.Message, product_name, MessageBoxButtons.OK, MessageBoxIcon.Error)

            CheckInput = False
            Exit Function

        End Try

        ' The files stay on disk empty; closing frees their handles so the writers can open them.
        fs.Close()
        fs1.Close()

        CheckInput = True

    End Function

#End Region

    ''' <summary>
    ''' Closing by any route releases the license, not only the exit button.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        License.ReleaseLicense(Product)

    End Sub

End Class

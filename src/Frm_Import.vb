' Imports a tribe from a zipped .FMTZ archive into the application's tribe store. The archive is
' taken from the file selected in an open Explorer window or on the desktop when the form loads,
' or from an open-file dialog. It is extracted to a Documents folder named after the file, and its
' Tribes.db is copied to Documents\Tribes.db so the matching tribe row can fill the text boxes. On
' import, those values are inserted as a new tribe row unless the name already exists. The family
' database and images are then copied under the executable's Tribes folder, the temporary files
' are deleted and the main program is launched. The shared ExportPath and Duplicate values carry
' the extracted folder and the existence check result between these steps.
Imports System.Data.SQLite
Imports System.IO
Imports Shell32
Imports System.IO.Compression
Imports System.Threading
Public Class Frm_Import
    ''' <summary>
    ''' Holds the row last read by DisplayInformation from the archive's Tribes.db.
    ''' </summary>
    Dim userInfo As DataRow = Nothing
    ''' <summary>
    ''' Set by Get_Selected_File_InDesktop to the desktop's shell folder view, whose selected items
    ''' are then read.
    ''' </summary>
    Public Property DesktopFolderView
    Private Sub Frm_Import_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Removes the extracted archive folder and the Documents\Tribes.db copy so that closing
        ' without importing leaves no temporary files behind.
        If My.Computer.FileSystem.DirectoryExists(ExportPath) Then Directory.Delete(ExportPath, True)
        DeleteTribeFile()
    End Sub
    Private Sub DisplayInformation()
        ' Reads from Documents\Tribes.db, which is the copy taken out of the archive, not the
        ' installed tribe list. Only @Tribe_Name is used by this query.
        Dim Selectstatement As String = "SELECT* FROM Tribes where Tribe_Name=@Tribe_Name"
        Try
            Dim strConnectionString2 As String = String.Format("Data Source={0};Version=3;Pooling=True;Synchronous=Off;journal mode=Memory;", My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Tribes.db")
            Using connection2 As New SQLiteConnection(strConnectionString2)
                Using command As New SQLiteCommand(connection2)
                    command.Parameters.AddWithValue("@Tribe_Name", txttribe.Text)
                    command.Parameters.AddWithValue("@Grand_Id", txtgrandid.Text)
                    command.Parameters.AddWithValue("@Grand_Name", txtgrandname.Text)
                    command.Parameters.AddWithValue("@Sur_Name", txtsurname.Text)
                    command.Parameters.AddWithValue("@Tribe_Information", txtsurname.Text)
                    command.Parameters.AddWithValue("@TribeLineage", txttribelineage.Text)
                    command.Parameters.AddWithValue("@Grand_Chain", txtgrandchain.Text)
                    command.Parameters.AddWithValue("@PassWord", txtpassword.Text)
                    command.Parameters.AddWithValue("@Question", txtquestion.Text)
                    command.Parameters.AddWithValue("@Answer", txtanswer.Text)
                    command.CommandText = Selectstatement
                    connection2.Open()
                    Using da As New SQLiteDataAdapter(command)
                        Dim dt As New DataTable
                        da.Fill(dt)
                        ' When no row matches the tribe name, the text boxes keep whatever they
                        ' already held and userInfo is left unchanged.
                        If dt.Rows.Count > 0 Then
                            userInfo = dt.Rows(0)
                            txtgrandid.Text = userInfo("Grand_Id")
                            txtgrandname.Text = userInfo("Grand_Name")
                            txtsurname.Text = userInfo("Sur_Name")
                            txttribeinfo.Text = userInfo("Tribe_Information")
                            txttribelineage.Text = userInfo("TribeLineage")
                            txtgrandchain.Text = userInfo("Grand_Chain")
                            txtpassword.Text = userInfo("PassWord")
                            txtquestion.Text = userInfo("Question")
                            txtanswer.Text = userInfo("Answer")
                        End If
                    End Using
                End Using
                connection2.Close()
                ' Pooling is on in the connection string, so pooled handles are released here;
                ' otherwise Documents\Tribes.db could stay open and DeleteTribeFile could fail to
                ' remove it.
                Data.SQLite.SQLiteConnection.ClearAllPools()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub DeleteTribeFile()
        Try
            ' Documents\Tribes.db is the temporary copy of the archive's tribe database made by
            ' GetFolder and GetTribeFile.
            Dim tribedb As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Tribes.db"
            If My.Computer.FileSystem.FileExists(tribedb) Then My.Computer.FileSystem.DeleteFile(tribedb)
        Catch ex As Exception
            MsgBox("Error deleting tribe data base")
        End Try
    End Sub
    Private Sub DeleteTribeFolder()
        Try
            If My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & txttribe.Text) Then Directory.Delete(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & txttribe.Text, True)
        Catch ex As Exception
            MsgBox("خطأ في حذف ملف القبيلة")
        End Try
    End Sub
    Private Sub GetFolder()
        ' CopyFile below does not overwrite, so an earlier Documents\Tribes.db has to be removed
        ' first or the copy throws.
        DeleteTribeFile()
        Try
            ' Runs only after LoadTribe has found exactly one selected archive, so item 0 is that
            ' archive's full path.
            ListBox1.SelectedIndex = 0
            txttribe.Text = ListBox1.SelectedItem.ToString
            ' For example, a selected path ending in \Alpha.FMTZ becomes Alpha.FMTZ here and Alpha
            ' after the extension is removed; that name is used as the folder and the tribe name.
            txttribe.Text = Path.GetFileName(txttribe.Text)
            txttribe.Text = txttribe.Text.Replace(".FMTZ", "")
            ' Stops before any folder is deleted or created when the name is blank, holds invalid
            ' file name characters or would resolve outside Documents.
            If Not IsTribeFolderName(txttribe.Text) Then
                MsgBox("خطأ في عرض اسم القبيلة")
                Clear()
                Exit Sub
            End If
            ExportPath = txttribe.Text
            If My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & txttribe.Text) Then Directory.Delete(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & txttribe.Text, True)
            My.Computer.FileSystem.CreateDirectory(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & txttribe.Text)
            ZipFile.ExtractToDirectory(ListBox1.SelectedItem.ToString, My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & txttribe.Text)
            ExportPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & txttribe.Text
            ' After this step the extracted folder is Documents\<tribe> and ExportPath points to
            ' it, which CopyFoldersToTribes and the cleanup code rely on.
            My.Computer.FileSystem.CopyFile(ExportPath & "\Tribes.db", My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Tribes.db")
        Catch ex As Exception
            MsgBox(ex.Message)
            ' On any failure, such as an archive without Tribes.db, the partly extracted folder
            ' and the copied database are removed and the form is reset.
            If My.Computer.FileSystem.DirectoryExists(ExportPath) Then Directory.Delete(ExportPath, True)
            DeleteTribeFile()
            Clear()
        End Try
    End Sub
    Private Sub StartMainApplication()
        ' Family_Tree.exe is resolved against the startup folder through the shell.
        Dim PS As New ProcessStartInfo With {
        .UseShellExecute = True,
        .WorkingDirectory = Application.StartupPath,
        .FileName = "Family_Tree.exe"
     }
        Try
            Process.Start(PS)
        Catch
            Return
        End Try
        ' Exit happens only after a successful launch; if Process.Start throws, the method returns
        ' and the caller goes on to close the form.
        Application.Exit()
    End Sub
    Private Function Create_Tribe() As Boolean
        Dim sql As String = String.Empty
        Dim command1 As New SQLiteCommand()
        ' Values come from the text boxes filled by DisplayInformation, so any edits made on the
        ' form are what get stored. Only the tribe name and lineage are trimmed.
        sql += "INSERT INTO Tribes(Tribe_Name,Grand_Name,Sur_Name,Tribe_Information,TribeLineage,Grand_Id,Grand_Chain,PassWord,Question,Answer" & vbCrLf & ") "
        sql += "VALUES (@Tribe_Name,@Grand_Name,@Sur_Name,@Tribe_Information,@TribeLineage,@Grand_Id,@Grand_Chain,@PassWord,@Question,@Answer)"
        Try
            With command1
                .Parameters.AddWithValue("@Tribe_Name", txttribe.Text.Trim)
                .Parameters.AddWithValue("@Grand_Name", txtgrandname.Text)
                .Parameters.AddWithValue("@Sur_Name", txtsurname.Text)
                .Parameters.AddWithValue("@Tribe_Information", txttribeinfo.Text)
                .Parameters.AddWithValue("@TribeLineage", txttribelineage.Text.Trim)
                .Parameters.AddWithValue("@Grand_Id", txtgrandid.Text)
                .Parameters.AddWithValue("@Grand_Chain", txtgrandchain.Text)
                .Parameters.AddWithValue("@PassWord", txtpassword.Text)
                .Parameters.AddWithValue("@Question", txtquestion.Text)
                .Parameters.AddWithValue("@Answer", txtanswer.Text)
            End With
            ' Writes to the database named by connection2, the same one CheckTribeExistanse
            ' queries, not to the temporary Documents\Tribes.db.
            Using connection As New SQLiteConnection(connection2.ToString)
                Using command1
                    command1.Connection = connection
                    command1.CommandText = sql
                    connection.Open()
                    command1.ExecuteNonQuery()
                    command1.Dispose()
                End Using
                connection.Close()
                Data.SQLite.SQLiteConnection.ClearAllPools()
            End Using
            Return True
        Catch ex As Exception
            ' A constraint failure, such as an existing tribe name, clears the form. Any other
            ' error only shows its message. Both cases return False, so btnimport_Click stops
            ' before copying files.
            If ex.Message.Contains("constraint failed") Then
                MsgBox("القبيلة موجودة ضمن القبائل المسجلة يمكن النقر على زر فتح قبيلة لاستيراد قبية أخرى")
                Clear()
            Else
                MsgBox(ex.Message)
            End If
        End Try
        Return False
    End Function
    Private Sub CopyFoldersToTribes()
        Try
            ' Each part is optional: a missing FamilyTree.db or Images folder is skipped. Existing
            ' targets under Tribes\<tribe> are overwritten.
            If My.Computer.FileSystem.FileExists(ExportPath & "\FamilyTree.db") Then
                Dim sourceFile As String = ExportPath & "\FamilyTree.db"
                Dim tribefile As String = Application.StartupPath & "\Tribes\" & txttribe.Text & "\FamilyTree.db"
                My.Computer.FileSystem.CopyFile(sourceFile, tribefile, True)
            End If
            If My.Computer.FileSystem.DirectoryExists(ExportPath & "\Images") Then
                Dim sourceFile As String = ExportPath & "\Images"
                Dim tribefile As String = Application.StartupPath & "\Tribes\" & txttribe.Text & "\Images"
                My.Computer.FileSystem.CopyDirectory(sourceFile, tribefile, True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub btnimport_Click(sender As Object, e As EventArgs) Handles btnimport.Click
        ' The list holds the chosen archive path, so an empty list means no archive has been
        ' loaded yet.
        If ListBox1.Items.Count = 0 Then
            MessageBox.Show("رجاز النقر على زر فتح ملف القبيلة", "استيراد قبيلة", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign, False)
            Exit Sub
        End If
        ' Duplicate is "True" or "False" only after CheckTribeExistanse succeeds. If the name is
        ' blank or the query fails it stays empty, and neither branch below runs.
        Duplicate = ""
        CheckTribeExistanse()
        If Duplicate = "True" Then
            MessageBox.Show("القبيلة موجودة ضمن القبائل المسجلة " & vbCrLf & "يمكن النقر على زر فتح قبيلة " & vbCrLf & "لاستيراد قبيلة أخرى", "استيراد قبيلة", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign, False)
            If My.Computer.FileSystem.DirectoryExists(ExportPath) Then Directory.Delete(ExportPath, True)
            DeleteTribeFile()
            Clear()
        ElseIf Duplicate = "False" Then
            ' The tribe row is inserted first, then the files are copied out of the extracted
            ' folder. Only after that is the folder deleted, because the copy reads from it. If the
            ' insert fails, nothing is copied and the import stops.
            If Not Create_Tribe() Then Exit Sub
            CopyFoldersToTribes()
            Directory.Delete(ExportPath, True)
            DeleteTribeFile()
            MsgBox("تم استيراد القبيلة بنجاح.")
            ' txttribe still holds the tribe name here, because Clear is not called on the success
            ' path, so the default images land in the new tribe's folder.
            CopyDefaultImages()
            StartMainApplication()
            Me.Close()
        End If
    End Sub
    Private Sub CopyDefaultImages()
        Dim maleimagesource As String = Application.StartupPath & "\Default Images\Default_Male.png"
        Dim maleimagedest As String = Application.StartupPath & "\Tribes\" & txttribe.Text & "\Default_Male.png"
        Dim femaleimagesource As String = Application.StartupPath & "\Default Images\Default_Female.png"
        Dim femaleimagedest As String = Application.StartupPath & "\Tribes\" & txttribe.Text & "\Default_Female.png"
        My.Computer.FileSystem.CopyFile(maleimagesource, maleimagedest, True)
        My.Computer.FileSystem.CopyFile(femaleimagesource, femaleimagedest, True)
    End Sub
    Private Sub btnclose_Click(sender As Object, e As EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub


    Private Sub Clear()
        txtgrandid.Clear()
        txtgrandname.Clear()
        txtsurname.Clear()
        txtsurname.Clear()
        txttribelineage.Clear()
        txtgrandchain.Clear()
        txtpassword.Clear()
        txtquestion.Clear()
        txtanswer.Clear()
        txttribe.Clear()
        txttribeinfo.Clear()
        ListBox1.Items.Clear()
        ' Resetting Duplicate stops a result from an earlier archive from being reused by the next
        ' import.
        Duplicate = ""
    End Sub

    Private Sub Frm_Import_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtcbuid.Text = CpuId()
        txtsserialnumber.Text = SystemSerialNumber()
        ' The form closes unless both the processor ID and the baseboard serial equal these fixed
        ' values exactly. For several processors, CpuId joins the IDs with ", ", so the whole
        ' joined string must match.
        If txtcbuid.Text <> "BFEBFBFF000806E9" Or txtsserialnumber.Text <> "BOARD-SERIAL-PLACEHOLDER" Then
            MsgBox("This copy of Family Tree not intended to run on this machine. Family Tree will exit now.")
            Me.Close()
        End If
        LoadTribe()
    End Sub

    Private Sub LoadTribe()
        Clear()
        ' Clears leftovers from an earlier run before the selected archive is looked up.
        If My.Computer.FileSystem.DirectoryExists(ExportPath) Then Directory.Delete(ExportPath, True)
        DeleteTribeFile()
        GetTribeName()
        ' With no selected archive the form stays open so the user can use the open button.
        If ListBox1.Items.Count = 0 Then
            MessageBox.Show("تم فتح النافذة دون اختيار أي ملف " & vbCrLf & "رجاء النقر على زر فتح ملف قبيلة" & vbCrLf & "عندما تفتح نافذة استيراد قبيلة.", "استيراد قبيلة", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign, False)
            Exit Sub
        End If
        ' More than one selected .FMTZ file closes the form rather than choosing one of them.
        If ListBox1.Items.Count > 1 Then
            MessageBox.Show("رجاء اختيار ملف واحد " & vbCrLf & "سيتم إغلاق البرنامج  ", "استيراد قبيلة", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign, False)
            Me.Close()
            Exit Sub
        End If
        GetFolder()
        ' GetFolder clears txttribe on any failure, so an empty name means nothing was extracted
        ' and nothing should be read.
        If txttribe.Text = "" Then Exit Sub
        DisplayInformation()
    End Sub
    Private Sub CheckTribeExistanse()
        If txttribe.Text = "" Then Exit Sub
        Try
            Dim query As String = "SELECT* FROM Tribes where Tribe_Name=@Tribe_Name"
            Using connection As New SQLiteConnection(connection2.ToString)
                connection.Open()
                Dim MyCommand As New SQLiteCommand(query, connection)
                MyCommand.Parameters.AddWithValue("@Tribe_Name", txttribe.Text)
                Using MyReader As SQLiteDataReader = MyCommand.ExecuteReader
                    ' Only the presence of a row matters; for example, importing Alpha when a row
                    ' named Alpha exists sets "True".
                    If MyReader.HasRows Then
                        Duplicate = "True"
                        MyReader.Close()
                    Else
                        Duplicate = "False"
                        MyReader.Close()
                    End If
                End Using
                MyCommand.Dispose()
                connection.Close()
                Data.SQLite.SQLiteConnection.ClearAllPools()
            End Using
        Catch ex As Exception
            MsgBox("Eror checking tribe existance")
        End Try
    End Sub
    Private Sub GetTribeName()
        Try
            Get_Selected_File()
            ' Explorer windows are checked first; the desktop selection is read only when they
            ' gave no .FMTZ file.
            Get_Selected_File_InDesktop()
        Catch ex As Exception
            MsgBox("خطأ في عرض اسم القبيلة")
            Me.Close()
        End Try
    End Sub

    Private Function GetExplorerSelectedFiles() As String()
        Dim list As New List(Of String)()

        Dim shell As New Shell32.Shell
        ' Walks every open shell window and collects the selected items from both folder view
        ' interfaces. Windows whose document is neither type are skipped.
        For Each window As SHDocVw.ShellBrowserWindow In CType(shell.Windows(), SHDocVw.IShellWindows)
            If TypeOf window.Document Is IShellFolderViewDual Then
                For Each selectedItem As Shell32.FolderItem In DirectCast(window.Document, Shell32.IShellFolderViewDual).SelectedItems()
                    ' Contains is case-sensitive and matches anywhere in the path, so a lowercase
                    ' .fmtz file is not picked up.
                    If selectedItem.Path.Contains(".FMTZ") Then
                        list.Add(selectedItem.Path)
                    End If
                Next
            ElseIf TypeOf window.Document Is ShellFolderView Then
                For Each selectedItem As Shell32.FolderItem In DirectCast(window.Document, Shell32.ShellFolderView).SelectedItems()
                    If selectedItem.Path.Contains(".FMTZ") Then
                        list.Add(selectedItem.Path)
                    End If
                Next
            End If
        Next
        Return list.ToArray()
    End Function
    Private Sub Get_Selected_File()
        Dim selectedFiles As String() = GetExplorerSelectedFiles()
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(selectedFiles)
    End Sub

    Private Sub btnopen_Click(sender As Object, e As EventArgs) Handles btnopen.Click
        ' A list with several entries is reset before the dialog so its extracted folder and
        ' database copy do not linger.
        If ListBox1.Items.Count > 1 Then
            If My.Computer.FileSystem.DirectoryExists(ExportPath) Then Directory.Delete(ExportPath, True)
            DeleteTribeFile()
            Clear()
        End If
        GetTribeFile()
        Thread.Sleep(10)
        If txttribe.Text = "" Then Exit Sub
        DisplayInformation()
    End Sub
    Private Sub GetTribeFile()
        Try
            Using ofd As New OpenFileDialog
                ' The pattern *.FMTZ* also matches names with characters after the extension.
                ofd.Filter = "Family Tree Tribe File:  (*.FMTZ)|*.FMTZ*"
                ofd.Title = "رجاء تحديد ملف القبيلة المضغوط المراد استيرادها"
                ofd.Multiselect = False
                If (ofd.ShowDialog = DialogResult.OK) Then
                    ' Removes the previous Documents\Tribes.db because the CopyFile below does not
                    ' overwrite.
                    DeleteTribeFile()
                    ExportPath = Path.GetFileName(ofd.FileName)
                    txttribe.Text = ExportPath.Replace(".FMTZ", "")
                    If Not IsTribeFolderName(txttribe.Text) Then
                        MsgBox("خطأ في عرض اسم القبيلة")
                        Clear()
                        Exit Sub
                    End If
                    If My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & txttribe.Text) Then Directory.Delete(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & txttribe.Text, True)
                    ' Any earlier Documents\<tribe> folder was just deleted, because extracting
                    ' into a folder that already holds the same files would throw.
                    ZipFile.ExtractToDirectory(ofd.FileName, My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & txttribe.Text)
                    ExportPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & txttribe.Text
                    My.Computer.FileSystem.CopyFile(ExportPath & "\Tribes.db", My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Tribes.db")
                    ListBox1.Items.Clear()
                    ' Replacing the list with the one chosen file lets btnimport_Click see a
                    ' loaded archive.
                    ListBox1.Items.Add(ofd.FileName)
                End If
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
            MessageBox.Show("لا توجد بيانات أي قبيلة في المجلد المختار ", "استيراد قبيلة", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign, False)
            Clear()
        End Try
    End Sub
    Private Function IsTribeFolderName(name As String) As Boolean
        If String.IsNullOrWhiteSpace(name) Then Return False
        ' GetInvalidFileNameChars includes the path separators, so a name like a\b is rejected
        ' here.
        If name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then Return False
        Dim baseDir As String = Path.GetFullPath(My.Computer.FileSystem.SpecialDirectories.MyDocuments).TrimEnd(Path.DirectorySeparatorChar)
        Dim fullPath As String = Path.GetFullPath(Path.Combine(baseDir, name))
        ' The combined path must sit directly inside Documents. For example, "." resolves to
        ' Documents itself, whose parent is not Documents, so it is rejected.
        Return String.Equals(Path.GetDirectoryName(fullPath), baseDir, StringComparison.OrdinalIgnoreCase)
    End Function
    Private Function CpuId() As String
        Dim computer As String = "."
        Dim wmi = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & computer & "\root\cimv2")
        Dim processors = wmi.ExecQuery("Select * from Win32_Processor")
        Dim cpu_ids As String = ""
        For Each cpu In processors
            ' Each ID is prefixed with ", ". The Substring below drops the first prefix, so one
            ' processor with ID X gives ", X" and then X, and none gives an empty string.
            cpu_ids = cpu_ids & ", " & cpu.ProcessorId
        Next cpu
        If cpu_ids.Length > 0 Then cpu_ids = cpu_ids.Substring(2)
        Return cpu_ids
    End Function
    Private Function SystemSerialNumber() As String
        Dim objWMIService As Object = GetObject("WinMgmts:")
        Dim info As String = ""
        Dim objItems As Object = objWMIService.InstancesOf("Win32_BaseBoard")
        ' Serial numbers of all baseboards are joined the same way as in CpuId.
        For Each objItem In objItems
            info = info & ", " & objItem.SerialNumber
        Next
        If info.Length > 0 Then info = info.Substring(2)
        Return info
    End Function
    Private Sub Get_Selected_File_InDesktop()
        Dim exFile As String

        ' The desktop is queried only when no Explorer window supplied a selected archive.
        If ListBox1.Items.Count > 0 Then Exit Sub
        Dim shellObj As New Shell32.Shell()
        Dim winShell As SHDocVw.ShellWindows = shellObj.Windows()

        ' Finds the desktop shell window and takes its document as a ShellFolderView, whose
        ' SelectedItems gives the files selected on the desktop.
        DesktopFolderView = CType(CType(winShell.FindWindowSW(0, VariantType.Null, SHDocVw.ShellWindowTypeConstants.SWC_DESKTOP, 0, SHDocVw.ShellWindowFindWindowOptions.SWFO_NEEDDISPATCH), SHDocVw.InternetExplorer).Document, Shell32.ShellFolderView)

        ListBox1.Items.Clear()
        Dim dskView As Shell32.FolderItems = DesktopFolderView.SelectedItems

        For Each ff As Shell32.FolderItem In dskView
            exFile = ff.Path
            If exFile.Contains(".FMTZ") Then
                ListBox1.Items.Add(ff.Path)
            End If
        Next
    End Sub

End Class

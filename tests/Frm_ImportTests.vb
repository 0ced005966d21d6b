Imports System.Data.SQLite
Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports Xunit

''' <summary>
''' The jobs of the import form, run through its own handlers behind the licence check, then the
''' error paths that they rest on. Each test starts with an empty register and no imported tribes.
''' </summary>
Public Class Frm_ImportTests
    Implements IDisposable

    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly documents As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
    Private ReadOnly register As String = Path.Combine(Application.StartupPath, "Tribes.db")
    Private ReadOnly tribes As String = Path.Combine(Application.StartupPath, "Tribes")
    Private ReadOnly form As New Frm_Import

    Public Sub New()
        Directory.CreateDirectory(work)
        ' Empties the register's Tribes table, so the one Tribes.db in the program folder is
        ' shared by every test. Each test then starts with no rows, and Archive copies that empty
        ' file as its template.
        Sql(register, "DELETE FROM Tribes")
        ' Imported tribes go into this folder, and RefusesToImport checks that it is absent, so
        ' each test must start without it.
        If Directory.Exists(tribes) Then Directory.Delete(tribes, True)
        ' Reading Handle creates the form's window without calling Show, so the handlers invoked
        ' through Run work on a live form without running the licence check.
        Dim handle As IntPtr = form.Handle
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' A program that ends leaves no pooled connections behind; the next test starts as it would.
        SQLiteConnection.ClearAllPools()
        ' Unsetting both selection variables makes the next test start with nothing selected in
        ' Explorer or on the desktop.
        Environment.SetEnvironmentVariable("EXPLORER_SELECTION", Nothing)
        Environment.SetEnvironmentVariable("DESKTOP_SELECTION", Nothing)
        Directory.Delete(work, True)
    End Sub

    <Fact>
    Public Sub LicenceCheckRefusesThisMachine()
        ' Show runs the form's loading path, so the licence refusal is the first box answered, and
        ' the form stays hidden afterwards.
        Dim messages = Answer(Sub() form.Show())
        Assert.Equal("This copy of Family Tree not intended to run on this machine. Family Tree will exit now.", messages.First())
        Assert.False(form.Visible)
    End Sub

    <Fact>
    Public Sub OpensTheArchiveSelectedInExplorer()
        Environment.SetEnvironmentVariable("EXPLORER_SELECTION", Archive("Alpha"))
        Assert.Empty(Answer(Sub() Run("LoadTribe")))
        Assert.Equal("Alpha", Box("txtgrandname"))
        ' The archive's entries sit at its root. Even so, FamilyTree.db is expected in a folder
        ' named after the archive, while Tribes.db lands directly in Documents.
        Assert.True(File.Exists(Path.Combine(documents, "Alpha", "FamilyTree.db")))
        Assert.True(File.Exists(Path.Combine(documents, "Tribes.db")))
    End Sub

    <Fact>
    Public Sub OpensTheArchiveSelectedOnTheDesktop()
        ' Only the desktop variable is set here, so LoadTribe finds nothing in the Explorer window
        ' and must take the desktop's selection instead.
        Environment.SetEnvironmentVariable("DESKTOP_SELECTION", Archive("Alpha"))
        Assert.Empty(Answer(Sub() Run("LoadTribe")))
        Assert.Equal("Alpha", Box("txtgrandname"))
    End Sub

    <Fact>
    Public Sub OpenButtonShowsThePickedArchive()
        ' The path is typed into the open dialog. Both boxes read "Alpha" because Archive writes
        ' the tribe's name into every column of its row.
        Assert.Empty(Answer(Sub() Run("btnopen_Click"), Archive("Alpha")))
        Assert.Equal("Alpha", Box("txttribe"))
        Assert.Equal("Alpha", Box("txtanswer"))
    End Sub

    <Fact>
    Public Sub ImportsANewTribe()
        Environment.SetEnvironmentVariable("EXPLORER_SELECTION", Archive("Alpha"))
        Dim messages = Answer(Sub()
                                  Run("LoadTribe")
                                  Run("btnimport_Click")
                              End Sub)
        ' Comparing against a one-item array proves that exactly one box, the success message, was
        ' shown.
        Assert.Equal({"تم استيراد القبيلة بنجاح."}, messages)
        ' Answer equal to Tribe_Name shows that the row was copied from the archive's register and
        ' not only its name written.
        Assert.Equal(1L, CLng(Sql(register, "SELECT COUNT(*) FROM Tribes WHERE Tribe_Name=@Tribe_Name AND Answer=@Tribe_Name", "Alpha")))
        ' The archive holds neither default picture, so the import itself adds them beside the
        ' tribe's database.
        For Each imported In {"FamilyTree.db", "Images/1.png", "Default_Male.png", "Default_Female.png"}
            Assert.True(File.Exists(Path.Combine(tribes, "Alpha", imported)), imported)
        Next
        AssertExtractedFilesRemoved()
    End Sub

    <Fact>
    Public Sub ClosingRemovesTheExtractedFiles()
        Environment.SetEnvironmentVariable("EXPLORER_SELECTION", Archive("Alpha"))
        Answer(Sub()
                   Run("LoadTribe")
                   Run("btnclose_Click")
               End Sub)
        Assert.True(form.IsDisposed)
        AssertExtractedFilesRemoved()
    End Sub

    <Fact>
    Public Sub AsksForOneArchiveWhenNoneOrTwoAreSelected()
        ' With neither selection variable set, exactly one box asks for the open button, and the
        ' form stays open.
        Assert.Contains("رجاء النقر على زر فتح ملف قبيلة", Answer(Sub() Run("LoadTribe")).Single())
        Assert.False(form.IsDisposed)

        ' Two paths joined by the separator give two selected items. That is refused, and this
        ' refusal closes the form.
        Environment.SetEnvironmentVariable("EXPLORER_SELECTION", Archive("Alpha") & Path.PathSeparator & Archive("Beta"))
        Assert.Contains("رجاء اختيار ملف واحد", Answer(Sub() Run("LoadTribe")).First())
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub ArchiveWithoutTribesDbShowsTheErrorAndRemovesItsFolder()
        Environment.SetEnvironmentVariable("EXPLORER_SELECTION", Archive("Broken", withTribesDb:=False))
        Assert.Contains("Tribes.db", Answer(Sub() Run("LoadTribe")).First())
        Assert.False(Directory.Exists(Path.Combine(documents, "Broken")))
    End Sub

    <Fact>
    Public Sub RefusesToImportWithNothingOpenedOrATribeAlreadyRegistered()
        Assert.Equal({"رجاز النقر على زر فتح ملف القبيلة"}, Answer(Sub() Run("btnimport_Click")))

        Environment.SetEnvironmentVariable("EXPLORER_SELECTION", Archive("Alpha"))
        ' Only Tribe_Name is set, which is enough for the register to count Alpha as already
        ' present.
        Sql(register, "INSERT INTO Tribes (Tribe_Name) VALUES (@Tribe_Name)", "Alpha")
        Dim messages = Answer(Sub()
                                  Run("LoadTribe")
                                  Run("btnimport_Click")
                              End Sub)
        Assert.Contains("القبيلة موجودة ضمن القبائل المسجلة", messages.Single())
        Assert.Equal(1L, CLng(Sql(register, "SELECT COUNT(*) FROM Tribes")))
        ' The refusal happens before any file is copied, and it clears the form and the extracted
        ' files.
        Assert.False(Directory.Exists(tribes))
        Assert.Equal("", Box("txttribe") & Box("txtgrandname") & Box("ListBox1"))
        AssertExtractedFilesRemoved()

        ' "Alpha " passes the check, but its insert is trimmed to the registered "Alpha" and fails.
        Environment.SetEnvironmentVariable("EXPLORER_SELECTION", Archive("Alpha "))
        messages = Answer(Sub()
                              Run("LoadTribe")
                              Run("btnimport_Click")
                          End Sub)
        Assert.Contains("القبيلة موجودة ضمن القبائل المسجلة", messages.Single())
        Assert.False(Directory.Exists(tribes))
    End Sub

    <Fact>
    Public Sub CancelInTheOpenDialogLeavesTheFormAsItWas()
        ' With no path, Person presses Cancel. No box may appear, and the fields stay as they
        ' were.
        Assert.Empty(Answer(Sub() Run("btnopen_Click"), pathToType:=Nothing))
        Assert.Equal("", Box("txttribe") & Box("ListBox1"))
    End Sub

    <Fact>
    Public Sub RefusesAnArchiveNameThatIsNoFolderUnderDocuments()
        ' Without its extension the name is ".", so the folder it names under Documents is
        ' Documents itself.
        Dim dots As String = Path.Combine(work, "..FMTZ")
        File.Copy(Archive("Alpha"), dots)
        Environment.SetEnvironmentVariable("EXPLORER_SELECTION", dots)
        Assert.Equal("خطأ في عرض اسم القبيلة", Answer(Sub() Run("LoadTribe")).First())
        Assert.Equal("", Box("txttribe") & Box("ListBox1"))
    End Sub

    ''' <summary>
    ''' Runs a method or click handler of the form, as the form itself calls it.
    ''' </summary>
    Private Sub Run(member As String)
        ' The handlers and LoadTribe are private instance members, hence NonPublic Or Instance; a
        ' wrong name gives Nothing and fails on Invoke.
        Dim method As MethodInfo = GetType(Frm_Import).GetMethod(member, BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Methods without parameters, such as LoadTribe, get no arguments. Click handlers get a
        ' null sender and empty EventArgs. Exceptions arrive wrapped in TargetInvocationException.
        method.Invoke(form, If(method.GetParameters().Length = 0, Nothing, {Nothing, EventArgs.Empty}))
    End Sub

    Private Function Box(name As String) As String
        ' Searches nested controls too, and Single fails the test if the name is missing or used
        ' twice.
        Dim control As Control = form.Controls.Find(name, True).Single()
        ' List items are joined with ";", so an empty list reads as "" and can be concatenated
        ' with text boxes in one assertion.
        Return If(TypeOf control Is ListBox, String.Join(";", DirectCast(control, ListBox).Items.Cast(Of String)), control.Text)
    End Function

    ''' <summary>
    ''' Makes tribe.FMTZ: a copy of the empty register holding the tribe's row, with the tribe's name
    ''' in every column, then FamilyTree.db and Images/.
    ''' </summary>
    Private Function Archive(tribe As String, Optional withTribesDb As Boolean = True) As String
        ' The content folder is named after the tribe, so one test may call Archive only once per
        ' name: a second call fails at File.Copy or at the zip.
        Dim content As String = Path.Combine(work, tribe)
        Directory.CreateDirectory(Path.Combine(content, "Images"))
        ' Only the existence of these files is checked, so their content is just the tribe's name.
        File.WriteAllText(Path.Combine(content, "FamilyTree.db"), tribe)
        File.WriteAllText(Path.Combine(content, "Images", "1.png"), tribe)
        If withTribesDb Then
            ' The copy carries the register's schema, emptied by the constructor, so the archive
            ' holds the tribe's row alone.
            File.Copy(register, Path.Combine(content, "Tribes.db"))
            ' A VALUES list without column names needs one value per column, so these ten
            ' parameters match the ten columns of Tribes.
            Sql(Path.Combine(content, "Tribes.db"), "INSERT INTO Tribes VALUES (@Tribe_Name,@Tribe_Name,@Tribe_Name,@Tribe_Name,@Tribe_Name,@Tribe_Name,@Tribe_Name,@Tribe_Name,@Tribe_Name,@Tribe_Name)", tribe)
        End If
        ' Without the base directory the entries sit at the archive's root. The .FMTZ is written
        ' beside the folder, not inside it.
        ZipFile.CreateFromDirectory(content, content & ".FMTZ")
        Return content & ".FMTZ"
    End Function

    Private Shared Function Sql(database As String, statement As String, Optional tribe As String = Nothing) As Object
        Using connection As New SQLiteConnection("Data Source=" & database)
            connection.Open()
            Using command As New SQLiteCommand(statement, connection)
                command.Parameters.AddWithValue("@Tribe_Name", tribe)
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Sub AssertExtractedFilesRemoved()
        ' Only the Alpha folder is checked, since every test that calls this imports or closes
        ' Alpha.
        Assert.False(Directory.Exists(Path.Combine(documents, "Alpha")))
        Assert.False(File.Exists(Path.Combine(documents, "Tribes.db")))
    End Sub
End Class

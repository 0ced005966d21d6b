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
        Sql(register, "DELETE FROM Tribes")
        If Directory.Exists(tribes) Then Directory.Delete(tribes, True)
        Dim handle As IntPtr = form.Handle
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' A program that ends leaves no pooled connections behind; the next test starts as it would.
        SQLiteConnection.ClearAllPools()
        Environment.SetEnvironmentVariable("EXPLORER_SELECTION", Nothing)
        Environment.SetEnvironmentVariable("DESKTOP_SELECTION", Nothing)
        Directory.Delete(work, True)
    End Sub

    <Fact>
    Public Sub LicenceCheckRefusesThisMachine()
        Dim messages = Answer(Sub() form.Show())
        Assert.Equal("This copy of Family Tree not intended to run on this machine. Family Tree will exit now.", messages.First())
        Assert.False(form.Visible)
    End Sub

    ''' <summary>
    ''' Runs a method or click handler of the form, as the form itself calls it.
    ''' </summary>
    Private Sub Run(member As String)
        Dim method As MethodInfo = GetType(Frm_Import).GetMethod(member, BindingFlags.NonPublic Or BindingFlags.Instance)
        method.Invoke(form, If(method.GetParameters().Length = 0, Nothing, {Nothing, EventArgs.Empty}))
    End Sub

    Private Function Box(name As String) As String
        Dim control As Control = form.Controls.Find(name, True).Single()
        Return If(TypeOf control Is ListBox, String.Join(";", DirectCast(control, ListBox).Items.Cast(Of String)), control.Text)
    End Function

    ''' <summary>
    ''' Makes tribe.FMTZ: a copy of the empty register holding the tribe's row, with the tribe's name
    ''' in every column, then FamilyTree.db and Images/.
    ''' </summary>
    Private Function Archive(tribe As String, Optional withTribesDb As Boolean = True) As String
        Dim content As String = Path.Combine(work, tribe)
        Directory.CreateDirectory(Path.Combine(content, "Images"))
        File.WriteAllText(Path.Combine(content, "FamilyTree.db"), tribe)
        File.WriteAllText(Path.Combine(content, "Images", "1.png"), tribe)
        If withTribesDb Then
            File.Copy(register, Path.Combine(content, "Tribes.db"))
            Sql(Path.Combine(content, "Tribes.db"), "INSERT INTO Tribes VALUES (@Tribe_Name,@Tribe_Name,@Tribe_Name,@Tribe_Name,@Tribe_Name,@Tribe_Name,@Tribe_Name,@Tribe_Name,@Tribe_Name,@Tribe_Name)", tribe)
        End If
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
        Assert.False(Directory.Exists(Path.Combine(documents, "Alpha")))
        Assert.False(File.Exists(Path.Combine(documents, "Tribes.db")))
    End Sub
End Class

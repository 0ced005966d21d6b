' Stand-in for the Windows shell (Explorer), which this machine does not have: the Shell32 and
' SHDocVw types that Frm_Import asks for the selected files. The one open Explorer window has as its
' selection the paths listed in the environment variable EXPLORER_SELECTION, and the desktop those
' listed in DESKTOP_SELECTION, each separated by the path-list separator. Unset or empty means
' nothing is selected. The variables are read each time a selection is asked for.
Namespace Global.Shell32
    Public Class Shell
        Public Function Windows() As Object
            Return New SHDocVw.ShellWindows()
        End Function
    End Class

    Public Interface IShellFolderViewDual
        Function SelectedItems() As FolderItems
    End Interface

    ''' <summary>
    ''' The view of a folder, whose selection is listed in an environment variable.
    ''' </summary>
    Public Class ShellFolderView
        Implements IShellFolderViewDual
        Private ReadOnly selectionVariable As String
        Public Sub New(selectionVariable As String)
            Me.selectionVariable = selectionVariable
        End Sub
        Public Function SelectedItems() As FolderItems Implements IShellFolderViewDual.SelectedItems
            Dim items As New FolderItems
            Dim selection As String = Environment.GetEnvironmentVariable(selectionVariable)
            If selection Is Nothing Then Return items
            For Each selectedPath As String In selection.Split({IO.Path.PathSeparator}, StringSplitOptions.RemoveEmptyEntries)
                items.Add(New FolderItem With {.Path = selectedPath})
            Next
            Return items
        End Function
    End Class

    Public Class FolderItems
        Inherits List(Of FolderItem)
    End Class

    Public Class FolderItem
        Public Property Path As String
    End Class
End Namespace

Namespace Global.SHDocVw
    Public Enum ShellWindowTypeConstants
        SWC_DESKTOP
    End Enum

    Public Enum ShellWindowFindWindowOptions
        SWFO_NEEDDISPATCH
    End Enum

    Public Interface IShellWindows
        Inherits IEnumerable
    End Interface

    ''' <summary>
    ''' The shell's windows: one open Explorer window, and the desktop found by FindWindowSW.
    ''' </summary>
    Public Class ShellWindows
        Implements IShellWindows
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return {New ShellBrowserWindow(New Shell32.ShellFolderView("EXPLORER_SELECTION"))}.GetEnumerator()
        End Function
        Public Function FindWindowSW(pvarLoc As Object, pvarLocRoot As Object, swClass As ShellWindowTypeConstants, pHWND As Integer, swfwOptions As ShellWindowFindWindowOptions) As Object
            Return New InternetExplorer(New Shell32.ShellFolderView("DESKTOP_SELECTION"))
        End Function
    End Class

    Public Class ShellBrowserWindow
        Public ReadOnly Property Document As Object
        Public Sub New(document As Object)
            Me.Document = document
        End Sub
    End Class

    Public Class InternetExplorer
        Inherits ShellBrowserWindow
        Public Sub New(document As Object)
            MyBase.New(document)
        End Sub
    End Class
End Namespace

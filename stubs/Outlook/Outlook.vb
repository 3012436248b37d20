' Stand-in for Outlook's object model (Microsoft.Office.Interop.Outlook) and the add-in interface that
' Outlook calls (Extensibility.IDTExtensibility2), with only the members PririLin calls. It works on a
' folder on disk: each subfolder of the root is a store, their subfolders are Outlook folders and each
' file is a mail.
Imports System.IO
Imports System.Runtime.InteropServices

Public Class Application
    Private ReadOnly root As String

    Public Sub New(ByVal root As String)
        Me.root = root
    End Sub

    ''' <summary>
    ''' The Type argument is ignored here, so any text opens the folder tree; Outlook's GetNamespace
    ''' accepts only "MAPI".
    ''' </summary>
    Public Function GetNamespace(ByVal Type As String) As [NameSpace]
        Return New [NameSpace](New Folders(root))
    End Function
End Class

Public Class [NameSpace]
    Public ReadOnly Folders As Folders

    Friend Sub New(ByVal folders As Folders)
        Me.Folders = folders
    End Sub
End Class

Public Class Folders
    Implements IEnumerable
    Private ReadOnly path As String

    Friend Sub New(ByVal path As String)
        Me.path = path
    End Sub

    Default Public ReadOnly Property Item(ByVal Index As Object) As MAPIFolder
        Get
            Dim folder As String = System.IO.Path.Combine(path, CStr(Index))
            If Not Directory.Exists(folder) Then Throw New COMException("The attempted operation failed. An object could not be found.")
            Return New MAPIFolder(folder)
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Sorted(Directory.GetDirectories(path)).Select(Function(folder) New MAPIFolder(folder)).GetEnumerator()
    End Function

    Friend Shared Function Sorted(ByVal paths As String()) As String()
        Array.Sort(paths, StringComparer.Ordinal)
        Return paths
    End Function
End Class

Public Class MAPIFolder
    Friend ReadOnly Path As String

    Friend Sub New(ByVal path As String)
        Me.Path = path
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return System.IO.Path.GetFileName(Path)
        End Get
    End Property

    Public ReadOnly Property Folders As Folders
        Get
            Return New Folders(Path)
        End Get
    End Property

    Public ReadOnly Property Items As Items
        Get
            Return New Items(Path)
        End Get
    End Property
End Class

Public Class Items
    Private ReadOnly path As String

    Friend Sub New(ByVal path As String)
        Me.path = path
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return Directory.GetFiles(path).Length
        End Get
    End Property

    ' Outlook counts the items from 1.
    Public Function Item(ByVal Index As Object) As MailItem
        Return New MailItem(Folders.Sorted(Directory.GetFiles(path))(CInt(Index) - 1))
    End Function
End Class

Public Class MailItem
    Private ReadOnly path As String

    Friend Sub New(ByVal path As String)
        Me.path = path
    End Sub

    ''' <summary>
    ''' Only moves the file into the destination folder and returns nothing, while Outlook's
    ''' MailItem.Move returns the moved item.
    ''' </summary>
    Public Sub Move(ByVal DestFldr As MAPIFolder)
        File.Move(path, System.IO.Path.Combine(DestFldr.Path, System.IO.Path.GetFileName(path)))
    End Sub
End Class

Namespace Global.Extensibility
    Public Enum ext_ConnectMode
        ext_cm_Startup = 1
    End Enum

    Public Interface IDTExtensibility2
        Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As Array)
        Sub OnStartupComplete(ByRef custom As Array)
    End Interface
End Namespace

' Stand-in for the Scripting runtime (FileSystemObject) over System.IO.
Imports System.IO

Namespace Scripting

    Public Class FileSystemObject
        ''' <summary>
        ''' A missing path still gives a Folder here, while FileSystemObject's GetFolder raises a
        ''' path-not-found error.
        ''' </summary>
        Public Function GetFolder(ruta As String) As Folder
            Return New Folder(New DirectoryInfo(ruta))
        End Function
    End Class

    Public Class Folder
        Private ReadOnly Carpeta As DirectoryInfo

        Public Sub New(carpeta As DirectoryInfo)
            Me.Carpeta = carpeta
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return Carpeta.FullName
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return Carpeta.Name
            End Get
        End Property

        Public ReadOnly Property ParentFolder As Folder
            Get
                Return New Folder(Carpeta.Parent)
            End Get
        End Property

        Public ReadOnly Property SubFolders As IEnumerable(Of Folder)
            Get
                Return Carpeta.GetDirectories().Select(Function(d) New Folder(d))
            End Get
        End Property
    End Class

End Namespace

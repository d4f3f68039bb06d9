' Stand-in for the Windows scripting runtime's FileSystemObject, Drive and Folder. Its drives are
' "C:", the root file system with the real machine's figures, and each drive mapped in the
' simulated network of the mpr stand-in, as a Remote drive that is not ready (no server is there).
Imports System.Runtime.InteropServices

Namespace Scripting
    Public Enum DriveTypeConst
        UnknownType = 0
        Removable = 1
        Fixed = 2
        Remote = 3
        CDRom = 4
        RamDisk = 5
    End Enum

    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
        ''' <summary>Takes "g", "G:" or "G:\".</summary>
        Public Function DriveExists(ByVal DriveSpec As String) As Boolean
            Dim letter As String = UCase(Left(DriveSpec, 1))
            Return letter = "C" OrElse Mpr.ShareOf(letter + ":") IsNot Nothing
        End Function

        Public ReadOnly Property Drives() As List(Of Drive)
            Get
                Dim found As New List(Of Drive)
                For c As Integer = AscW("A"c) To AscW("Z"c)
                    Dim letter As String = ChrW(c)
                    Dim share As String = If(letter = "C", "", Mpr.ShareOf(letter + ":"))
                    If share IsNot Nothing Then found.Add(New Drive(letter, share))
                Next
                Return found
            End Get
        End Property
    End Class

    Public Class Drive
        Private ReadOnly _letter As String
        Private ReadOnly _share As String
        Private ReadOnly _root As IO.DriveInfo

        Friend Sub New(ByVal letter As String, ByVal share As String)
            _letter = letter
            _share = share
            If share.Length = 0 Then _root = New IO.DriveInfo("/")
        End Sub

        Public ReadOnly Property DriveLetter() As String
            Get
                Return _letter
            End Get
        End Property

        Public ReadOnly Property Path() As String
            Get
                Return _letter + ":"
            End Get
        End Property

        Public ReadOnly Property ShareName() As String
            Get
                Return _share
            End Get
        End Property

        Public ReadOnly Property DriveType() As DriveTypeConst
            Get
                ' Every drive but C reports Remote in this stub, whereas the real FileSystemObject
                ' reports each drive's own type.
                Return If(_root Is Nothing, DriveTypeConst.Remote, DriveTypeConst.Fixed)
            End Get
        End Property

        Public ReadOnly Property IsReady() As Boolean
            Get
                Return _root IsNot Nothing AndAlso _root.IsReady
            End Get
        End Property

        Public ReadOnly Property AvailableSpace() As Object
            Get
                ' On a Remote drive _root is Nothing, so this stub throws NullReferenceException;
                ' the real object raises a not-ready error for a drive that is not ready.
                Return _root.AvailableFreeSpace
            End Get
        End Property

        Public ReadOnly Property FreeSpace() As Object
            Get
                Return _root.TotalFreeSpace
            End Get
        End Property

        Public ReadOnly Property TotalSize() As Object
            Get
                Return _root.TotalSize
            End Get
        End Property

        Public ReadOnly Property FileSystem() As String
            Get
                Return _root.DriveFormat
            End Get
        End Property

        Public ReadOnly Property VolumeName() As String
            Get
                Return _root.VolumeLabel
            End Get
        End Property

        ''' <summary>Linux has no volume serial number.</summary>
        Public ReadOnly Property SerialNumber() As Integer
            Get
                ' Always 0 in this stub; the real Drive returns the volume's serial number.
                Return 0
            End Get
        End Property

        Public ReadOnly Property RootFolder() As Folder
            Get
                Return New Folder(Path + "\")
            End Get
        End Property
    End Class

    Public Class Folder
        Public ReadOnly Path As String

        Friend Sub New(ByVal nPath As String)
            Path = nPath
        End Sub
    End Class
End Namespace

''' <summary>
''' The files that the program keeps in its folder.
''' </summary>
Public Module filelist
    ''' <summary>
    ''' The saved mapping table, which the backup client reads.
    ''' </summary>
    Public ReadOnly Property FoundRemoteDrives() As String
        Get
            Return System.IO.Path.Combine(MyStartPath, "FoundRemoteDrives.xml")
        End Get
    End Property
End Module

' Stand-in for My.Computer.Network of the program's generated My namespace (linked into servis and guncelleme):
' My.Computer.Network is the VBNetwork stand-in, whose DownloadFile downloads under Mono; its other members are the
' real Network's.
Namespace My
    Partial Friend Class MyComputer
        Private ReadOnly _network As New Global.VBNetwork.Network

        Public Shadows ReadOnly Property Network As Global.VBNetwork.Network
            Get
                Return _network
            End Get
        End Property
    End Class
End Namespace

Public Class databaseSQL

    ''' <summary>
    ''' Asks the licence server whether the serial (its 32 bytes as hex) may be restored. The server
    ''' answers the same hex when it may; anything else, or Nothing, means it may not.
    ''' </summary>
    Public Function ReqSerial(ByVal serial As String) As String
        Return LicenceServer.Server.Restore(serial)
    End Function

End Class

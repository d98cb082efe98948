' Stand-in for the licence server that databaseSQL.ReqSerial asks whether a serial may be restored.
' The real server is not here. This one holds no serial, so it refuses every request: it answers
' Nothing, never the serial it was asked about. It is compiled into the program (garrilin.vbproj).
Namespace Global.LicenceServer

    Public Module Server
        Public Function Restore(ByVal serial As String) As String
            Return Nothing
        End Function
    End Module

End Namespace

Imports System.IO.Ports
Imports LibUsbDotNet
Imports LibUsbDotNet.Main
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Sockets
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

End Class

' Stand-in for the trading server, written for this project: a console program that the
' workstation logs on to. It listens for workstations on TCP and broadcasts market data by UDP, at
' the address and ports of the workstation's DefSet.xml unless given:
'   mono Server.exe [--ip=127.0.0.1] [--port=15000] [--udp=15001,15002,15003] [--data=ServerData.xml]
' The operator types commands on its console (Commands.vb).

Imports System.Net
Imports System.Net.Sockets

Module Program

    Sub Main(ByVal Args() As String)
        Dim Opt As New Dictionary(Of String, String) From {{"ip", "127.0.0.1"}, {"port", "15000"}, {"udp", "15001,15002,15003"},
            {"data", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServerData.xml")}}
        For Each A As String In Args
            Dim Kv() As String = A.TrimStart("-"c).Split(New Char() {"="c}, 2)
            If Kv.Length = 2 AndAlso Opt.ContainsKey(Kv(0)) Then Opt(Kv(0)) = Kv(1)
        Next

        Dim D As ServerData = ServerData.Load(Opt("data"))
        Broadcast.Address = IPAddress.Parse(Opt("ip"))
        Broadcast.Ports = Array.ConvertAll(Opt("udp").Split(","c), Function(P) CInt(P))
        Dim Listener As New TcpListener(IPAddress.Parse(Opt("ip")), CInt(Opt("port")))
        Listener.Start()
        Console.WriteLine("Trading server stand-in on " & Opt("ip") & ":" & Opt("port") & ", broadcasts to UDP " & Opt("udp") & ", data " & Opt("data"))
        Dim Bc As New Threading.Thread(Sub() Broadcast.Run(D)) With {.IsBackground = True}
        Bc.Start()
        Call New Threading.Thread(Sub() Commands.Run(D)) With {.IsBackground = True}.Start()
        Do
            Dim S As New Session(Listener.AcceptSocket(), D)
            Console.WriteLine("Workstation connected")
            Dim T As New Threading.Thread(AddressOf S.Run) With {.IsBackground = True}
            T.Start()
        Loop
    End Sub

End Module

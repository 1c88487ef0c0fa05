' Starts the stand-in network device (see Device.vb):
'   mono NetworkDevice.exe [address] [product] [firmware] [label] [ipProduct] [ipFirmware]
Module Program
    Sub Main(args As String())
        Dim Values() As String = {"127.0.0.1", "KP10NVE", "1.10", "Stub", "IPWeb", "3.14.4.3066"}
        Array.Copy(args, Values, Math.Min(args.Length, Values.Length))
        Dim Stub As New Device(Values(0), Values(1), Values(2), Values(3), Values(4), Values(5))
        Stub.Start(True)
        Console.WriteLine("Device " & Values(1) & " v" & Values(2) & " on " & Values(0))
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module

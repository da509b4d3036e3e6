' Stand-in for Updater.exe (not the real updater): reports what it was asked to do and installs nothing.
' Appends the time and its arguments (the program passes -STARTNOW, src/Updater.vb UpdaterExternStarten) to
' Updater.log next to itself, then shows them in a small window that closes itself after 15 seconds, unless
' there is no display (Unix without DISPLAY). Exit code 0.
Namespace UpdaterStandIn
    Friend Module Program
        <STAThread>
        Function Main(args As String()) As Integer
            Dim argumente = If(args.Length = 0, "(keine)", String.Join(" ", args))
            ' Started as "<Ordner>\Updater.exe" under Mono the backslash is no separator, so it is turned into one here.
            Dim ordner = Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, Path.DirectorySeparatorChar))
            Dim log = Path.Combine(ordner, "Updater.log")
            File.AppendAllText(log, $"{DateTime.Now:yyyy-MM-dd HH:mm:ss} Updater (Ersatz) gestartet, Argumente: {argumente}{Environment.NewLine}")
            If Environment.OSVersion.Platform = PlatformID.Unix AndAlso String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY")) Then Return 0

            Dim fenster As New Form With {.Text = "Updater (Ersatz)", .Width = 460, .Height = 170,
                .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterScreen, .TopMost = True}
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
            fenster.Controls.Add(New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(10),
                .Text = $"Der Updater wurde mit den Argumenten ""{argumente}"" gestartet." & vbCrLf &
                        "Dies ist ein Ersatz: es wird kein Update installiert." & vbCrLf & $"Protokoll: {log}"})
            fenster.Controls.Add(ok)
            fenster.AcceptButton = ok
            Dim zeit As New Timer With {.Interval = 15000}
            AddHandler zeit.Tick, Sub() fenster.Close()
            zeit.Start()
            Application.Run(fenster)
            Return 0
        End Function
    End Module
End Namespace

''' <summary>
''' Runs the built engine as the host game program does: the position goes into the exchange file
''' C:\inform.inf of a fresh working folder, the engine starts there, and the answer is read back.
''' </summary>
Module Engine
    Public Function Play(ByVal vRows() As String, ByVal vSide As Char) As String
        Dim vFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(vFolder)
        Dim vFile As String = IO.Path.Combine(vFolder, "C:\inform.inf")
        IO.File.WriteAllText(vFile, String.Join(vbLf, vRows) & vbLf & " " & vSide & vbLf)
        Dim vStart As New Diagnostics.ProcessStartInfo("dotnet", IO.Path.Combine(AppContext.BaseDirectory, "s0001.dll"))
        vStart.WorkingDirectory = vFolder
        vStart.UseShellExecute = False
        Using vProcess As Diagnostics.Process = Diagnostics.Process.Start(vStart)
            ' An engine that loops is stopped, so its test fails on the untouched file.
            If Not vProcess.WaitForExit(60000) Then vProcess.Kill()
        End Using
        Play = IO.File.ReadAllText(vFile).Trim()
        IO.Directory.Delete(vFolder, True)
    End Function

    ''' <summary>An empty N x N board with the given stones, each as (row, column, "+" or "0").</summary>
    Public Function Board(ByVal vSize As Integer, ParamArray vStones() As Object) As String()
        Dim vRows(vSize - 1) As String
        Dim vCells(vSize - 1)() As Char
        For i As Integer = 0 To vSize - 1
            vCells(i) = New String("."c, vSize).ToCharArray()
        Next
        For i As Integer = 0 To vStones.Length - 1 Step 3
            vCells(vStones(i))(vStones(i + 1)) = vStones(i + 2)
        Next
        For i As Integer = 0 To vSize - 1
            vRows(i) = New String(vCells(i))
        Next
        Return vRows
    End Function
End Module

Imports System.IO
Imports allavex

''' <summary>The program's shipped support files, as an install lays them out.</summary>
Friend Module Installed
    ''' <summary>The support files shipped next to the program.</summary>
    Friend Function shipped(folder As String, fnam As String) As String
        Return Path.Combine(Path.GetDirectoryName(GetType(Form1).Assembly.Location), folder, fnam)
    End Function

    ''' <summary>
    ''' The program reads its shipped SYSFILES and RSCFILES beside the running exe
    ''' (Application.StartupPath), which in a test run is the test host's folder: they are put
    ''' there as an install puts them beside allavex.exe.
    ''' </summary>
    Friend Sub beside_host()
        For Each fold In {"SYSFILES", "RSCFILES"}
            Dim sd As String = shipped(fold, "")
            Dim dd As String = Path.Combine(Application.StartupPath, fold)
            Directory.CreateDirectory(dd)
            For Each fp In Directory.GetFiles(sd)
                File.Copy(fp, Path.Combine(dd, Path.GetFileName(fp)), True)
            Next
        Next
    End Sub
End Module

' Stand-in for the CLLog library: appends one tab-separated line per entry to
' <ruta>/Log/Log_yyyyMMdd.txt.
Imports System.IO

Namespace CLLog

    Public Class CLLog

        Public Sub GuardarLog(ruta As String, fecha As Date, usuario As String, tipo As String, forma As String, etapa As String, mensaje As String)
            Dim carpeta As String = Path.Combine(ruta, "Log")
            Directory.CreateDirectory(carpeta)
            File.AppendAllText(Path.Combine(carpeta, "Log_" & fecha.ToString("yyyyMMdd") & ".txt"),
                               String.Join(vbTab, fecha.ToString("yyyy-MM-dd HH:mm:ss"), usuario, tipo, forma, etapa, mensaje) & Environment.NewLine)
        End Sub

    End Class

End Namespace

' Stand-in for the clock vendor's SDK (org.cesar.dmplight.watchComm), which is not to be had:
' its TCP channel to a clock. A command is one line of tab-separated fields; the clock answers
' "OK<tab>n" followed by n lines, or "ERR<tab>message" when it refuses.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

Namespace api

    Public Class TCPComm
        Implements IDisposable

        Private _cliente As TcpClient
        Private _leitor As StreamReader
        Private _escritor As StreamWriter

        Public Sub Connect(host As String, port As Integer)
            _cliente = New TcpClient()
            _cliente.ReceiveTimeout = 15000
            _cliente.Connect(host, port)
            Dim fluxo As NetworkStream = _cliente.GetStream()
            _leitor = New StreamReader(fluxo, New UTF8Encoding(False))
            _escritor = New StreamWriter(fluxo, New UTF8Encoding(False)) With {.AutoFlush = True, .NewLine = vbLf}
        End Sub

        ''' <summary>
        ''' Sends one command and returns the lines of the answer. Throws WatchCommException with
        ''' the clock's message when it refuses, IOException when the connection drops.
        ''' </summary>
        Public Function Execute(command As String, ParamArray args() As String) As List(Of String)
            _escritor.WriteLine(String.Join(vbTab, {command}.Concat(args)))

            Dim cabecalho As String = _leitor.ReadLine()
            If cabecalho Is Nothing Then Throw New IOException("The clock closed the connection.")

            Dim campos() As String = cabecalho.Split(ControlChars.Tab)
            If campos(0) <> "OK" Then Throw New WatchCommException(If(campos.Length > 1, campos(1), cabecalho))

            Dim linhas As New List(Of String)
            For i As Integer = 1 To CInt(campos(1))
                linhas.Add(_leitor.ReadLine())
            Next
            Return linhas
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If _cliente IsNot Nothing Then _cliente.Close()
        End Sub

    End Class

    ''' <summary>The clock refused a command; Message is the clock's own text.</summary>
    Public Class WatchCommException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

    End Class

End Namespace

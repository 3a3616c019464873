' Stand-in meter (not a real instrument) for the serial plug-ins: reads commands on standard input
' and answers on standard output, joined to a pseudo-terminal by socat. Each command received is
' also written to standard error. Mode "k2000": CR-terminated SCPI; READ? answers a reading. Mode
' "hj2": CRLF lines; O8 answers "value unit". Other commands are taken without an answer.
Imports System.Globalization
Imports System.IO
Imports System.Text

Module Meter
    Private count As Integer

    ''' <summary>Each reading differs from the last: a slow wave over a drift.</summary>
    Private Function NextReading() As Double
        count += 1
        Return 5.0 + 0.25 * Math.Sin(count / 3.0) + 0.001 * count
    End Function

    Function Answer(mode As String, command As String) As String
        If mode = "k2000" AndAlso command = "READ?" Then
            Return NextReading().ToString("+0.000000E+00;-0.000000E+00", CultureInfo.InvariantCulture) & vbCr
        End If
        If mode = "hj2" AndAlso command = "O8" Then
            Return NextReading().ToString("0.000", CultureInfo.InvariantCulture) & " N" & vbCrLf
        End If
        Return Nothing
    End Function

    Sub Main(args() As String)
        Dim mode As String = If(args.Length > 0, args(0).ToLowerInvariant(), "k2000")
        Dim input As Stream = Console.OpenStandardInput()
        Dim output As Stream = Console.OpenStandardOutput()
        Dim line As New StringBuilder()
        Dim b As Integer = input.ReadByte()
        While b >= 0
            If b = 13 OrElse b = 10 Then
                If line.Length > 0 Then
                    Dim command As String = line.ToString()
                    line.Clear()
                    Console.Error.WriteLine(command)
                    Dim reply As String = Answer(mode, command)
                    If reply IsNot Nothing Then
                        Dim bytes() As Byte = Encoding.ASCII.GetBytes(reply)
                        output.Write(bytes, 0, bytes.Length)
                        output.Flush()
                    End If
                End If
            Else
                line.Append(ChrW(b))
            End If
            b = input.ReadByte()
        End While
    End Sub
End Module

' Shared helpers for byte and string conversion, timed waits that keep the UI message loop
' running, recursive font assignment and a UTF-16 LE byte-order-mark check.
Option Explicit On
Option Strict On
Imports System.Text
Imports System.Reflection
Imports System.Threading
Imports System.IO

Friend Module CommonLib

#Region "数値・文字列変換"
    Public Sub StrToByte(ByRef ByteBuff() As Byte, ByRef Src As String)

        Dim cDouble As New System.Text.ASCIIEncoding()

        ' Writes Src.Length bytes from index 0, so ByteBuff needs at least that many elements, and
        ' characters outside ASCII become '?'.
        cDouble.GetBytes(Src, 0, Src.Length, ByteBuff, 0)

    End Sub

    ''' <summary>
    ''' Decodes the first dlen bytes of the array as UTF-8.
    ''' </summary>
    Public Function MyStrConv(ByRef ByteArray() As Byte, ByVal dlen As Integer) As String

        Dim cDouble As New System.Text.UTF8Encoding()

        MyStrConv = cDouble.GetString(ByteArray, 0, dlen)

    End Function

    Friend Function LenB(ByVal str As String) As Integer
        Dim sjisEnc As Encoding = Encoding.GetEncoding("Shift_JIS")

        ' Example: "Aあ" counts 3, one byte for the letter and two for the kana.
        Return sjisEnc.GetByteCount(str)
    End Function


#End Region

    Public Sub WaitDoEvents(ByVal cnt As Integer)

        Dim c1 As Integer
        Dim c2 As Integer
        ' Each outer pass is ten 100 ms sleeps, so cnt = 3 waits about 3 seconds while DoEvents
        ' keeps the window responsive.
        For c1 = 1 To cnt
            c2 = 1
            Do
                Thread.Sleep(100)
                Application.DoEvents()
                c2 = c2 + 1
            Loop Until c2 > 10
        Next

    End Sub

    Public Sub WaitDoEventsMillisecond(ByVal cnt As Integer)

        Dim c1 As Integer
        ' Each unit is one 100 ms sleep, so cnt = 5 waits about half a second.
        For c1 = 1 To cnt
            Thread.Sleep(100)
            System.Windows.Forms.Application.DoEvents()
        Next

    End Sub

    Public Sub FormFontInit(ByRef TargetCtl As Control, ByVal SetFont As Font)

        Dim ControlItem As Control

        TargetCtl.Font = SetFont

        If TargetCtl.HasChildren Then
            For Each ControlItem In TargetCtl.Controls
                FormFontInit(ControlItem, SetFont)
            Next
        End If
    End Sub

    Public Function IsUTF16LE(ByVal FileName As String) As Boolean

        Dim reader As BinaryReader
        Dim bytBuff As Byte()
        Dim utf16Check As Boolean = False

        ReDim bytBuff(2)
        Try
            reader = New BinaryReader(File.OpenRead(FileName))

            reader.Read(bytBuff, 0, 2)

            reader.Close()

            ' FF FE is the UTF-16 little-endian byte order mark. A file shorter than two bytes
            ' leaves zeros and gives False, and an open or read error is printed and also gives
            ' False.
            If bytBuff(0) = &HFF And bytBuff(1) = &HFE Then
                utf16Check = True
            End If

        Catch ex As Exception
            Console.WriteLine(ex.Message)

        Finally
            IsUTF16LE = utf16Check
        End Try

    End Function
End Module

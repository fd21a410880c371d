' Shared helpers: flashing a control, waiting, finding the program folder, checking number text,
' converting loads between pounds, kilograms and newtons, and removing NUL characters.
' DoubleToIEEE754HexString packs a Double into hex text: the biased exponent in hex, then eight
' hex digits whose first bit is the sign and whose other 31 bits are the fraction.
' IEEEDecimalToDouble reads that layout back, with HexToBin expanding each digit to four bits.
' Option Compare Text makes the unit names in the Select Case blocks match regardless of case.
Option Compare Text
Option Explicit On 
Imports System.Text.RegularExpressions
Module AuxFunctions
    Public Structure PortStructure
        Dim portName As String
        Dim sensorName As String
    End Structure

    ''' <summary>
    ''' Blinks the control red twice with a beep, blocking the calling thread for about 900 ms over
    ''' three 300 ms sleeps. Refresh makes each color paint before the thread sleeps. Any exception
    ''' is swallowed.
    ''' </summary>
    Public Sub FlashControl(ByVal ctl As Control)
        Try
            Dim backColor As Drawing.Color

            backColor = ctl.BackColor

            My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)

            ctl.BackColor = Drawing.Color.Red
            ctl.Refresh()
            System.Threading.Thread.Sleep(300)
            ctl.BackColor = backColor
            ctl.Refresh()
            System.Threading.Thread.Sleep(300)
            ctl.BackColor = Drawing.Color.Red
            ctl.Refresh()
            System.Threading.Thread.Sleep(300)
            ctl.BackColor = backColor
            ctl.Focus()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Spins on the clock until the time passes, without sleeping or processing messages. Zero or a
    ''' negative value returns after one pass.
    ''' </summary>
    Public Sub Pause(ByVal millisecondsTimeout As Integer)
        Dim p As TimeSpan
        Dim pStartTime As DateTime

        pStartTime = DateTime.Now
        Do
            p = DateTime.Now - pStartTime
        Loop Until (p.TotalMilliseconds >= millisecondsTimeout)

    End Sub


    Public Function GetAppPath() As String
        ' The folder holding the executing assembly, not the working directory.
        Return My.Computer.FileSystem.GetParentPath(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    Public Function isMyNumeric(ByVal textToCheck As String) As Boolean

        ' Regex ignores Option Compare Text, so only forms with a decimal point and an uppercase E
        ' pass. "-1.5E+3" and "2.0E-4" pass, while "12", "1.5" and "1.5e3" fail.
        Return Regex.IsMatch(textToCheck, "^-?\d+(\.\d+)(E\+?\d+|E\-?\d+)$")

    End Function

    Public Function DoubleToIEEE754HexString(ByVal inputValue As Double) As String
        Dim sign As Int16
        Dim exponent As Int16
        Dim unbiasedExponent As Int64
        Dim index As Int64
        Dim arrayIndex As Int64
        Dim outPutString As String
        Dim significand As Double
        Dim IEEE_754_Array(32) As Int64
        Dim hexString As String
        Dim i As Int64

        sign = CShort(IIf(inputValue <= 0, 0, 1))
        inputValue = Math.Abs(inputValue)
        ' Zero has no logarithm: it takes the smallest exponent and a clear significand, which
        ' IEEEDecimalToDouble reads back as 2^-127.
        If inputValue = 0 Then Return "0000000000"

        'calculate exponent
        unbiasedExponent = CLng(Int(Math.Log(inputValue) / Math.Log(2)))
        ' The exponent is biased by 127 and set before the adjustment below. For 6, floor(log2 6)
        ' = 2 gives 129, written as 81.
        exponent = unbiasedExponent + 127
        If unbiasedExponent > Math.Log(inputValue) / Math.Log(2) Then
            unbiasedExponent -= 1
        End If

        ' The significand lies in [1, 2), and each pass greedily takes a bit worth 2^-index. For
        ' 6, 6 / 4 = 1.5 sets bits 0 and 1. Bits past 2^-31 are dropped, not rounded.
        significand = inputValue / (Math.Pow(2, unbiasedExponent))
        For index = 0 To 31
            If significand >= Math.Pow(2, -index) Then
                IEEE_754_Array(index) = 1
            Else
                IEEE_754_Array(index) = 0
            End If
            significand -= IEEE_754_Array(index) * (Math.Pow(2, -index))
        Next

        ' Bit 0 held the implicit leading 1, which the reader adds back, so its slot now holds the
        ' sign, with 1 meaning negative. For 6 the bits become hex 40000000 and the result is
        ' 8140000000. For -6 the result is 81C0000000.
        IEEE_754_Array(0) = CLng(IIf(sign = 0, 1, 0))

        outPutString = IEEE_754_Array(0)
        For i = 1 To 3
            outPutString &= IEEE_754_Array(i)
        Next
        For arrayIndex = 1 To 7
            For i = 0 To 3
                outPutString &= IEEE_754_Array(arrayIndex * 4 + i)
            Next
        Next

        hexString = String.Empty
        For i = 0 To 7
            hexString &= Hex(Convert.ToInt32(Mid(outPutString, 4 * i + 1, 4), 2))
        Next
        Return Hex(exponent) & hexString

    End Function
    Private Function HexToBin(ByVal hexLetter As Char) As String
        Select Case hexLetter
            Case "F"
                Return "1111"
            Case "E"
                Return "1110"
            Case "D"
                Return "1101"
            Case "C"
                Return "1100"
            Case "B"
                Return "1011"
            Case "A"
                Return "1010"
            Case "9"
                Return "1001"
            Case "8"
                Return "1000"
            Case "7"
                Return "0111"
            Case "6"
                Return "0110"
            Case "5"
                Return "0101"
            Case "4"
                Return "0100"
            Case "3"
                Return "0011"
            Case "2"
                Return "0010"
            Case "1"
                Return "0001"
            Case "0"
                Return "0000"
            Case Else
                ' Any other character adds no bits, so the binary string gets shorter.
                Return String.Empty
        End Select
    End Function
    Public Function IEEEDecimalToDouble(ByVal inputHex As String) As Double
        'Steps: 1. seperate exponent from the number string
        Dim exponent As Integer
        Dim significand As Double
        Dim sign As Int16
        Dim binaryString As String
        Dim index As Byte

        'extract exponent
        exponent = Convert.ToInt32(inputHex.Substring(0, 2), 16)
        exponent -= 127

        'extract significand
        inputHex = inputHex.Substring(2)
        binaryString = String.Empty
        For index = 0 To inputHex.Length - 1
            binaryString &= HexToBin(CChar(inputHex.Substring(index, 1)))
        Next

        'extract sign bit
        If binaryString.Substring(0, 1) = "1" Then
            Mid(binaryString, 1, 1) = "0"
            sign = -1
        Else
            sign = 1
        End If

        'convert to decimal value
        significand = 0
        ' Bit index adds 2^-index, then the implicit 1 is restored. For 8140000000, bit 1 gives
        ' 0.5, so the result is 2^2 * 1.5 = 6.
        For index = 0 To binaryString.Length - 1
            If binaryString.Substring(index, 1) = "1" Then
                significand += 1 / (Math.Pow(2, index))
            End If
        Next

        If exponent > 0 Then
            Return (Math.Pow(2, exponent)) * (1 + significand) * sign
        Else
            Return sign * (1 + significand) / (Math.Pow(2, Math.Abs(exponent)))
        End If


    End Function

    Public Function ConvertLbIntoCurrentUnits(ByVal currentUnits As String, ByVal loadInLb As Double) As Double
        'receives the load in lbs and converts it to the current units defined by
        'the currentUnits parameter
        Select Case currentUnits
            ' The factors are a pound's mass in kilograms and its weight in newtons. Any other
            ' unit, including pounds, returns the value unchanged. For 10 lb this gives 4.53592 kg
            ' or 44.4822 N.
            Case "kg"
                Return loadInLb * 0.453592
            Case "N"
                Return loadInLb * 4.44822
            Case Else
                Return loadInLb
        End Select
    End Function

    Public Function ConvertCurrentUnitsIntoLbs(ByVal currentUnits As String, ByVal load As Double) As Double
        'receives the load in the current units as defined by
        'the currentUnits parameter and converts it to lbs
        Select Case currentUnits
            ' Divides by the same factors, so 44.4822 N returns 10 lb.
            Case "kg"
                Return load / 0.453592
            Case "N"
                Return load / 4.44822
            Case Else
                Return load
        End Select
    End Function

    Public Function StrStripNullChars(ByVal str As String) As String
        ' Removes every NUL, wherever it appears, not only trailing ones.
        Return str.Replace(Chr(0), String.Empty)
    End Function


End Module

Imports System.IO

Namespace Global.LvLib

    ''' <summary>
    ''' An INI file of [Section] headers and key=value lines, by default LoadVUE.ini beside the
    ''' program. Sections and keys compare without case, as Windows INI files do; every write goes
    ''' to the file at once.
    ''' </summary>
    Public Class LvIniFile
        ''' <summary>
        ''' Path of the INI file, fixed at construction; every read and write opens this file again.
        ''' </summary>
        Private ReadOnly _fileName As String
        ''' <summary>
        ''' Every read and write looks up this section, so setting Section points all later calls at
        ''' a different section of the same file.
        ''' </summary>
        Private _section As String = String.Empty

        Public Sub New()
            Me.New(String.Empty, String.Empty)
        End Sub

        ''' <summary>
        ''' An empty file name means the program's own INI file.
        ''' </summary>
        Public Sub New(ByVal fileName As String, ByVal section As String)
            If String.IsNullOrEmpty(fileName) Then
                ' An empty or Nothing name is replaced by LoadVUE.ini in the folder GetAppPath
                ' returns.
                fileName = Path.Combine(Global.LoadVUE.AuxFunctions.GetAppPath(), "LoadVUE.ini")
            End If
            _fileName = fileName
            _section = section
        End Sub

        Public ReadOnly Property FileName() As String
            Get
                Return _fileName
            End Get
        End Property

        Public Property Section() As String
            Get
                Return _section
            End Get
            Set(ByVal value As String)
                _section = value
            End Set
        End Property

        Public Function GetString(ByVal key As String, ByVal defaultValue As String) As String
            ' The file is read again on every call, so changes made to it since the last call are
            ' seen. A missing section gives -1, which FindKey passes through as -1, so the default
            ' is returned.
            Dim lines As List(Of String) = ReadLines()
            Dim index As Integer = FindKey(lines, FindSection(lines, _section), key)
            If index < 0 Then Return defaultValue
            ' The value is everything after the first '=', trimmed: "Port = COM3 " gives "COM3",
            ' and "a=b=c" gives "b=c".
            Return lines(index).Substring(lines(index).IndexOf("="c) + 1).Trim()
        End Function

        Public Function GetInteger(ByVal key As String, ByVal defaultValue As Integer) As Integer
            Dim value As Integer
            ' A missing key comes back as an empty string, which fails TryParse, so the default is
            ' returned.
            If Integer.TryParse(GetString(key, String.Empty), value) Then Return value
            Return defaultValue
        End Function

        Public Function GetDouble(ByVal key As String, ByVal defaultValue As Double) As Double
            Dim value As Double
            ' Double.TryParse reads the text with the current culture's number format.
            If Double.TryParse(GetString(key, String.Empty), value) Then Return value
            Return defaultValue
        End Function

        ''' <summary>
        ''' True/False, or a whole number where 0 is False.
        ''' </summary>
        Public Function GetBoolean(ByVal key As String, ByVal defaultValue As Boolean) As Boolean
            Dim text As String = GetString(key, String.Empty)
            Dim flag As Boolean
            Dim number As Integer
            ' "True" and "false" parse in any case; failing that, "2" gives True and "0" gives
            ' False, while text such as "yes" gives the default.
            If Boolean.TryParse(text, flag) Then Return flag
            If Integer.TryParse(text, number) Then Return number <> 0
            Return defaultValue
        End Function

        Public Sub WriteString(ByVal key As String, ByVal value As String)
            Dim lines As List(Of String) = ReadLines()
            Dim sectionLine As Integer = FindSection(lines, _section)
            ' A missing section is added at the end of the file, together with its first key.
            If sectionLine < 0 Then
                lines.Add("[" & _section & "]")
                lines.Add(key & "=" & value)
            Else
                Dim index As Integer = FindKey(lines, sectionLine, key)
                If index >= 0 Then
                    lines(index) = key & "=" & value
                Else
                    ' After the section's last key, ahead of any blank lines before the next section.
                    Dim last As Integer = sectionLine
                    ' Example: for lines "[A]", "x=1", "", "[B]", last stops at 1, so the new key
                    ' goes in at 2, before the blank line.
                    For i As Integer = sectionLine + 1 To lines.Count - 1
                        If IsSectionLine(lines(i)) Then Exit For
                        If lines(i).Trim().Length > 0 Then last = i
                    Next
                    lines.Insert(last + 1, key & "=" & value)
                End If
            End If
            ' The whole file is written back, which also creates it if it did not exist.
            File.WriteAllLines(_fileName, lines)
        End Sub

        Public Sub WriteInteger(ByVal key As String, ByVal value As Integer)
            WriteString(key, value.ToString())
        End Sub

        Public Function SectionExists() As Boolean
            Return FindSection(ReadLines(), _section) >= 0
        End Function

        Public Function GetAllSectionNames() As String()
            Dim names As New List(Of String)
            For Each line As String In ReadLines()
                If IsSectionLine(line) Then names.Add(SectionName(line))
            Next
            Return names.ToArray()
        End Function

        Private Function ReadLines() As List(Of String)
            ' A missing file reads as no lines, so reads return their defaults and the first write
            ' creates the file.
            If Not File.Exists(_fileName) Then Return New List(Of String)
            Return New List(Of String)(File.ReadAllLines(_fileName))
        End Function

        Private Shared Function IsSectionLine(ByVal line As String) As Boolean
            Dim t As String = line.Trim()
            ' The line is trimmed first, so an indented "[Name]" still counts as a header, but
            ' "[Name" does not.
            Return t.StartsWith("[") AndAlso t.EndsWith("]")
        End Function

        Private Shared Function SectionName(ByVal line As String) As String
            Dim t As String = line.Trim()
            Return t.Substring(1, t.Length - 2).Trim()
        End Function

        Private Shared Function FindSection(ByVal lines As List(Of String), ByVal section As String) As Integer
            For i As Integer = 0 To lines.Count - 1
                ' The first header that matches wins; a later section with the same name is never
                ' read or written.
                If IsSectionLine(lines(i)) AndAlso String.Equals(SectionName(lines(i)), section, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Index of the key's line within the section that starts at sectionLine, or -1.
        ''' </summary>
        Private Shared Function FindKey(ByVal lines As List(Of String), ByVal sectionLine As Integer, ByVal key As String) As Integer
            ' -1 means the section was not found, so no key can be found either.
            If sectionLine < 0 Then Return -1
            For i As Integer = sectionLine + 1 To lines.Count - 1
                If IsSectionLine(lines(i)) Then Exit For
                Dim eq As Integer = lines(i).IndexOf("="c)
                ' eq > 0 needs a key before the '=', so lines with no '=' and lines starting with
                ' '=' never match.
                If eq > 0 AndAlso String.Equals(lines(i).Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function
    End Class

End Namespace

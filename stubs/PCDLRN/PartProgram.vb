' Stand-in for the measuring host's automation library: part programs and their commands.
' The host itself (a measuring-machine program) is not rebuilt. Its part programs are plain text
' files in this stand-in's own format, and every value a caller reads comes from that file.
'
' PART PROGRAM FORMAT (.prg)
' One record per line; fields are separated by "|", each field is key=value (split at the first
' "="; keys ignore case; values are taken as written and cannot hold "|"). Blank lines and lines
' starting with "#" are skipped. Example:
'   part|name=BRACKET|serial=SN-0001|revision=B|guid=0A1B2C3D|MinusTolShowNeg=1
'   cmd|type=K_DIMENSION|id=DIM1|dimension=1|output=BOTH|units=MM|feat1=CIR1
'   cmd|type=LOCATION_X_COMMAND|id=DIM1|dimension=1|location=1|axis=X|nominal=10|plus=0.1|minus=0.1|measured=10.02
'
' "part" line (once): name, serial, revision and guid are PartName, SerialNumber, RevisionNumber and
'   PartGuid. Every other key is a host option: Application.GetRegistryInt("Option", key, default)
'   answers it (e.g. DimensionDecimalPlaces, MinusTolShowNeg) and answers the default otherwise.
' "cmd" line: one command of the program, in program order. "sub" line: a toolkit internal command
'   (Command.ToolkitInternalCommands) of the nearest "cmd" line above it. Keys of both:
'   type        Command.Type: a number, or a member name of OBTYPE, ENUM_COMMANDS or ENUM_CMD_TYPE
'   id          Command.ID and DimensionCmd.ID
'   marked      Command.Marked, 1 or 0 (default 1); skipped: Command.Skipped, 1 or 0 (default 0)
'   dimension   1: Command.IsDimension, with DimensionCommand made of the keys below
'   axis, nominal, plus, minus, outtol, feat1, feat2, feat3: the DimensionCmd members of those names
'   location, truepos   1: DimensionCmd.IsLocationAxis, IsTruePosAxis
'   output      DimensionCmd.OutputMode: BOTH, STATS, REPORT, NONE or a number of ENUM_DIM_OUTPUTTYPE
'   units       DimensionCmd.Units: MM, INCH or a number of UNITTYPE
'   measured    the measured value of the command
'   digits      ModalCommand.Digits (a digits command)
'   comment     Command.IsComment: the comment type (Comment.CommentType, 1 = part comment);
'               line1, line2, ...: Comment.GetLine(1), GetLine(2), ...
'   name, value TraceFieldCommand.Name and .Value (a trace field command)
'   F.i         field F at index i, for GetFieldValue, GetText and GetDataTypeCount; F is a number or
'               an ENUM_FIELD_TYPES name, e.g. iFIELD_fcNOMINAL.1=CIR1 or 657.1=CIR1
'   toggle.F.i  toggle value (a whole number) of field F at index i, for GetToggleValue
' Some keys are also fields at index 0 (an explicit F.0 key wins): nominal = FTNominal.0,
'   plus = FTPlus.0, minus = FTMinus.0, measured = FIELD_MEASURED_VALUE.0, output = FTTrace.0 (as
'   written), name = F_TEXT.0, value = F_VALUE.0.
' GetFieldValue(F, i) returns the text written for F.i, or "False" when the file holds none (past
'   the last row); without an index it reads index 0. GetToggleValue returns 0 when none is written.
'   GetDataTypeCount(F) is the highest index of F in the command. Values missing from a dimension
'   read as 0 or "". GetUniqueID(high, low) gives the number of the "cmd" line (1-based, counting
'   commands) and of the "sub" line inside it (0 for the "cmd" line itself).

Imports System.IO

''' <summary>One command as read from the part program file.</summary>
Friend Class CommandData
    Friend ReadOnly Keys As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Friend ReadOnly Fields As New Dictionary(Of Integer, SortedDictionary(Of Integer, String))
    Friend ReadOnly Toggles As New Dictionary(Of Long, Integer)
    Friend ReadOnly Subs As New List(Of CommandData)
    Friend UidHigh As Integer
    Friend UidLow As Integer

    Friend Function Key(name As String) As String
        Dim value As String = Nothing
        If Keys.TryGetValue(name, value) Then Return value
        Return Nothing
    End Function

    Friend Function Flag(name As String, defaultValue As Boolean) As Boolean
        Dim value As String = Key(name)
        If value Is Nothing Then Return defaultValue
        Return value.Trim = "1" OrElse String.Equals(value.Trim, "true", StringComparison.OrdinalIgnoreCase)
    End Function

    Friend Function Number(name As String) As Double
        Dim value As String = Key(name)
        If String.IsNullOrEmpty(value) Then Return 0
        Return Double.Parse(value.Trim, Globalization.CultureInfo.InvariantCulture)
    End Function

    Friend Sub SetField(field As Integer, index As Integer, value As String)
        If Not Fields.ContainsKey(field) Then Fields(field) = New SortedDictionary(Of Integer, String)
        Fields(field)(index) = value
    End Sub

    Friend Function FieldText(field As Integer, index As Integer) As String
        Dim rows As SortedDictionary(Of Integer, String) = Nothing
        Dim value As String = Nothing
        If Fields.TryGetValue(field, rows) AndAlso rows.TryGetValue(index, value) Then Return value
        Return Nothing
    End Function
End Class

''' <summary>Reads the part program file format described at the top of this file.</summary>
Friend Class PartProgramFile
    Friend ReadOnly Header As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Friend ReadOnly Commands As New List(Of CommandData)

    ' Keys that also stand for a field at index 0.
    Private Shared ReadOnly FieldKeys As New Dictionary(Of String, ENUM_FIELD_TYPES)(StringComparer.OrdinalIgnoreCase) From {
        {"nominal", ENUM_FIELD_TYPES.FTNominal}, {"plus", ENUM_FIELD_TYPES.FTPlus},
        {"minus", ENUM_FIELD_TYPES.FTMinus}, {"measured", ENUM_FIELD_TYPES.FIELD_MEASURED_VALUE},
        {"output", ENUM_FIELD_TYPES.FTTrace}, {"name", ENUM_FIELD_TYPES.F_TEXT},
        {"value", ENUM_FIELD_TYPES.F_VALUE}}

    Friend Shared Function Read(path As String) As PartProgramFile
        Dim result As New PartProgramFile
        Dim lineNumber As Integer = 0
        For Each rawLine As String In File.ReadAllLines(path)
            lineNumber += 1
            Dim line As String = rawLine.Trim
            If line = "" OrElse line.StartsWith("#") Then Continue For
            Dim parts() As String = line.Split("|"c)
            Dim kind As String = parts(0).Trim.ToLowerInvariant
            Select Case kind
                Case "part"
                    For Each part As String In parts.Skip(1)
                        Dim pair As KeyValuePair(Of String, String) = SplitPair(part, path, lineNumber)
                        result.Header(pair.Key) = pair.Value
                    Next
                Case "cmd", "sub"
                    Dim data As New CommandData
                    Dim explicitFields As New HashSet(Of Long)
                    For Each part As String In parts.Skip(1)
                        Dim pair As KeyValuePair(Of String, String) = SplitPair(part, path, lineNumber)
                        If pair.Key.Contains(".") Then
                            Dim dot As Integer = pair.Key.LastIndexOf("."c)
                            Dim fieldName As String = pair.Key.Substring(0, dot)
                            Dim index As Integer = Integer.Parse(pair.Key.Substring(dot + 1))
                            If fieldName.StartsWith("toggle.", StringComparison.OrdinalIgnoreCase) Then
                                Dim field As Integer = FieldCode(fieldName.Substring(7))
                                data.Toggles(ToggleKey(field, index)) = Integer.Parse(pair.Value.Trim)
                            Else
                                Dim field As Integer = FieldCode(fieldName)
                                data.SetField(field, index, pair.Value)
                                explicitFields.Add(ToggleKey(field, index))
                            End If
                        Else
                            data.Keys(pair.Key) = pair.Value
                        End If
                    Next
                    For Each fieldKey As KeyValuePair(Of String, ENUM_FIELD_TYPES) In FieldKeys
                        Dim value As String = data.Key(fieldKey.Key)
                        If value IsNot Nothing AndAlso Not explicitFields.Contains(ToggleKey(fieldKey.Value, 0)) Then
                            data.SetField(fieldKey.Value, 0, value)
                        End If
                    Next
                    If kind = "cmd" Then
                        data.UidHigh = result.Commands.Count + 1
                        result.Commands.Add(data)
                    Else
                        If result.Commands.Count = 0 Then Throw New InvalidDataException(path & " line " & lineNumber & ": a sub line needs a cmd line above it")
                        Dim owner As CommandData = result.Commands(result.Commands.Count - 1)
                        data.UidHigh = owner.UidHigh
                        data.UidLow = owner.Subs.Count + 1
                        owner.Subs.Add(data)
                    End If
                Case Else
                    Throw New InvalidDataException(path & " line " & lineNumber & ": unknown record '" & parts(0) & "'")
            End Select
        Next
        Return result
    End Function

    Friend Shared Function ToggleKey(field As Integer, index As Integer) As Long
        Return CLng(field) * 100000L + index
    End Function

    Private Shared Function SplitPair(text As String, path As String, lineNumber As Integer) As KeyValuePair(Of String, String)
        Dim equal As Integer = text.IndexOf("="c)
        If equal <= 0 Then Throw New InvalidDataException(path & " line " & lineNumber & ": '" & text & "' is not key=value")
        Return New KeyValuePair(Of String, String)(text.Substring(0, equal).Trim, text.Substring(equal + 1))
    End Function

    Friend Shared Function FieldCode(name As String) As Integer
        Dim code As Integer
        If Integer.TryParse(name.Trim, code) Then Return code
        Return CInt([Enum].Parse(GetType(ENUM_FIELD_TYPES), name.Trim, True))
    End Function

    Friend Shared Function TypeCode(name As String) As Integer
        Dim code As Integer
        If String.IsNullOrEmpty(name) Then Return 0
        If Integer.TryParse(name.Trim, code) Then Return code
        For Each enumType As Type In {GetType(OBTYPE), GetType(ENUM_COMMANDS), GetType(ENUM_CMD_TYPE)}
            For Each member As String In [Enum].GetNames(enumType)
                If String.Equals(member, name.Trim, StringComparison.OrdinalIgnoreCase) Then Return CInt([Enum].Parse(enumType, member))
            Next
        Next
        Throw New InvalidDataException("unknown command type '" & name & "'")
    End Function
End Class

''' <summary>A part program open in the host.</summary>
Public Class PartProgram
    Private ReadOnly _fullName As String
    Private ReadOnly _file As PartProgramFile
    Private ReadOnly _commands As Commands

    ''' <summary>Raised by the host when execution stops on an error dialog. The stand-in raises no such error.</summary>
    Public Event OnExecuteDialogErrorMsg(ErrorMsg As String)

    Friend Sub New(fullName As String)
        _fullName = fullName
        _file = PartProgramFile.Read(fullName)
        _commands = New Commands(Me, _file.Commands)
    End Sub

    Friend ReadOnly Property File As PartProgramFile
        Get
            Return _file
        End Get
    End Property

    ''' <summary>The path exactly as the program was opened with.</summary>
    Public ReadOnly Property FullName As String
        Get
            Return _fullName
        End Get
    End Property

    Public ReadOnly Property Commands As Commands
        Get
            Return _commands
        End Get
    End Property

    ''' <summary>The commands executed so far in the last run of this program (by any attached program).</summary>
    Public ReadOnly Property ExecutedCommands As Commands
        Get
            Dim executed As Integer = Math.Min(HostState.ReadState(_fullName).Executed, _file.Commands.Count)
            Return New Commands(Me, _file.Commands.Take(executed).ToList)
        End Get
    End Property

    Public ReadOnly Property PartName As String
        Get
            Return HeaderValue("name")
        End Get
    End Property

    Public ReadOnly Property SerialNumber As String
        Get
            Return HeaderValue("serial")
        End Get
    End Property

    Public ReadOnly Property RevisionNumber As String
        Get
            Return HeaderValue("revision")
        End Get
    End Property

    Public ReadOnly Property PartGuid As String
        Get
            Return HeaderValue("guid")
        End Get
    End Property

    Private Function HeaderValue(name As String) As String
        Dim value As String = Nothing
        If _file.Header.TryGetValue(name, value) Then Return value
        Return ""
    End Function

    ''' <summary>Whether the host shows its execute dialog; the stand-in has no dialog to show.</summary>
    Public Property ExecuteDialogVisible As Boolean

    ''' <summary>Feature based measurement is a part of the host the stand-in does not have; it accepts the file name.</summary>
    Public Sub SetupFeatureBasedMeasurement(fileName As String)
    End Sub

    ''' <summary>Starts executing the program and returns at once (see HostState.Execute).</summary>
    Public Sub AsyncExecute()
        HostState.Execute(Me)
    End Sub

    Public Function GetExecutionWindow(index As Integer) As ExecutionWindow
        Return New ExecutionWindow(_fullName)
    End Function

    Public Sub Close()
        HostState.CloseProgram(Me)
    End Sub
End Class

''' <summary>The execution window of a running program: pause, resume and cancel.</summary>
Public Class ExecutionWindow
    Private ReadOnly _fullName As String

    Friend Sub New(fullName As String)
        _fullName = fullName
    End Sub

    Public Sub CancelExecution()
        HostState.ControlExecution(_fullName, HostState.RunControl.Cancel)
    End Sub

    Public Sub [Stop]()
        HostState.ControlExecution(_fullName, HostState.RunControl.Pause)
    End Sub

    Public Sub [Continue]()
        HostState.ControlExecution(_fullName, HostState.RunControl.Resume)
    End Sub
End Class

''' <summary>The commands of a program (or of a toolkit command, or the executed ones).</summary>
Public Class Commands
    Private ReadOnly _program As PartProgram
    Private ReadOnly _items As List(Of CommandData)

    Friend Sub New(program As PartProgram, items As List(Of CommandData))
        _program = program
        _items = items
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _items.Count
        End Get
    End Property

    ''' <summary>The command at a 1-based number, or the first command with that ID (Nothing when there is none).</summary>
    Public Function Item(NameOrNum As Object) As Command
        If TypeOf NameOrNum Is String Then
            Dim found As CommandData = _items.FirstOrDefault(Function(c) String.Equals(c.Key("id"), CStr(NameOrNum), StringComparison.OrdinalIgnoreCase))
            If found Is Nothing Then Return Nothing
            Return New Command(_program, found)
        End If
        Dim number As Integer = CInt(NameOrNum)
        If number < 1 OrElse number > _items.Count Then Throw New ArgumentOutOfRangeException("NameOrNum", number, "no command with this number")
        Return New Command(_program, _items(number - 1))
    End Function
End Class

''' <summary>One command of a part program.</summary>
Public Class Command
    Private ReadOnly _program As PartProgram
    Private ReadOnly _data As CommandData

    Friend Sub New(program As PartProgram, data As CommandData)
        _program = program
        _data = data
    End Sub

    Public ReadOnly Property ID As String
        Get
            Return If(_data.Key("id"), "")
        End Get
    End Property

    Public ReadOnly Property Type As OBTYPE
        Get
            Return CType(PartProgramFile.TypeCode(_data.Key("type")), OBTYPE)
        End Get
    End Property

    Public ReadOnly Property IsDimension As Boolean
        Get
            Return _data.Flag("dimension", False)
        End Get
    End Property

    Public ReadOnly Property IsComment As Boolean
        Get
            Return _data.Key("comment") IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property Marked As Boolean
        Get
            Return _data.Flag("marked", True)
        End Get
    End Property

    Public ReadOnly Property Skipped As Boolean
        Get
            Return _data.Flag("skipped", False)
        End Get
    End Property

    ''' <summary>The text of a field, or "False" when the program holds none at that index.</summary>
    Public Function GetFieldValue(FieldType As ENUM_FIELD_TYPES, Optional TypeIndex As Integer = 0) As String
        Return If(_data.FieldText(FieldType, TypeIndex), "False")
    End Function

    Public Function GetToggleValue(FieldType As ENUM_FIELD_TYPES, TypeIndex As Integer) As Integer
        Dim value As Integer
        If _data.Toggles.TryGetValue(PartProgramFile.ToggleKey(FieldType, TypeIndex), value) Then Return value
        Return 0
    End Function

    ''' <summary>The text of a field, or "" when the program holds none at that index.</summary>
    Public Function GetText(FieldType As ENUM_FIELD_TYPES, TypeIndex As Integer) As String
        Return If(_data.FieldText(FieldType, TypeIndex), "")
    End Function

    ''' <summary>The number of rows (highest index) the command holds for a field.</summary>
    Public Function GetDataTypeCount(FieldType As ENUM_FIELD_TYPES) As Integer
        Dim rows As SortedDictionary(Of Integer, String) = Nothing
        If _data.Fields.TryGetValue(FieldType, rows) AndAlso rows.Count > 0 Then Return Math.Max(0, rows.Keys.Max)
        Return 0
    End Function

    Public Sub GetUniqueID(ByRef High As Integer, ByRef Low As Integer)
        High = _data.UidHigh
        Low = _data.UidLow
    End Sub

    Public ReadOnly Property DimensionCommand As DimensionCmd
        Get
            If Not IsDimension Then Return Nothing
            Return New DimensionCmd(_data)
        End Get
    End Property

    Public ReadOnly Property ModalCommand As ModalCmd
        Get
            If _data.Key("digits") Is Nothing Then Return Nothing
            Return New ModalCmd(_data)
        End Get
    End Property

    Public ReadOnly Property CommentCommand As Comment
        Get
            If Not IsComment Then Return Nothing
            Return New Comment(_data)
        End Get
    End Property

    Public ReadOnly Property TraceFieldCommand As TraceField
        Get
            If _data.Key("name") Is Nothing Then Return Nothing
            Return New TraceField(_data)
        End Get
    End Property

    Public ReadOnly Property ToolkitInternalCommands As Commands
        Get
            Return New Commands(_program, _data.Subs)
        End Get
    End Property
End Class

''' <summary>The dimension values of a dimension command.</summary>
Public Class DimensionCmd
    Private ReadOnly _data As CommandData

    Friend Sub New(data As CommandData)
        _data = data
    End Sub

    Public ReadOnly Property ID As String
        Get
            Return If(_data.Key("id"), "")
        End Get
    End Property

    Public ReadOnly Property Feat1 As String
        Get
            Return If(_data.Key("feat1"), "")
        End Get
    End Property

    Public ReadOnly Property Feat2 As String
        Get
            Return If(_data.Key("feat2"), "")
        End Get
    End Property

    Public ReadOnly Property Feat3 As String
        Get
            Return If(_data.Key("feat3"), "")
        End Get
    End Property

    Public ReadOnly Property AxisLetter As String
        Get
            Return If(_data.Key("axis"), "")
        End Get
    End Property

    Public ReadOnly Property OutputMode As ENUM_DIM_OUTPUTTYPE
        Get
            Dim text As String = If(_data.Key("output"), "").Trim.ToUpperInvariant
            Select Case text
                Case "" : Return CType(0, ENUM_DIM_OUTPUTTYPE)
                Case "BOTH" : Return ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_BOTH
                Case "STATS" : Return ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_STAT
                Case "REPORT" : Return ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_PRT
                Case "NONE" : Return ENUM_DIM_OUTPUTTYPE.DIM_OUTPUT_NONE
                Case Else : Return CType(Integer.Parse(text), ENUM_DIM_OUTPUTTYPE)
            End Select
        End Get
    End Property

    Public ReadOnly Property Units As UNITTYPE
        Get
            Dim text As String = If(_data.Key("units"), "").Trim.ToUpperInvariant
            Select Case text
                Case "" : Return CType(0, UNITTYPE)
                Case "MM" : Return UNITTYPE.MM
                Case "INCH" : Return UNITTYPE.INCH
                Case Else : Return CType(Integer.Parse(text), UNITTYPE)
            End Select
        End Get
    End Property

    Public ReadOnly Property IsLocationAxis As Boolean
        Get
            Return _data.Flag("location", False)
        End Get
    End Property

    Public ReadOnly Property IsTruePosAxis As Boolean
        Get
            Return _data.Flag("truepos", False)
        End Get
    End Property

    Public ReadOnly Property Plus As Double
        Get
            Return _data.Number("plus")
        End Get
    End Property

    Public ReadOnly Property Minus As Double
        Get
            Return _data.Number("minus")
        End Get
    End Property

    Public ReadOnly Property NOMINAL As Double
        Get
            Return _data.Number("nominal")
        End Get
    End Property

    Public ReadOnly Property OutTol As Double
        Get
            Return _data.Number("outtol")
        End Get
    End Property
End Class

''' <summary>A modal (digits) command.</summary>
Public Class ModalCmd
    Private ReadOnly _data As CommandData

    Friend Sub New(data As CommandData)
        _data = data
    End Sub

    Public ReadOnly Property Digits As Integer
        Get
            Return Integer.Parse(_data.Key("digits").Trim)
        End Get
    End Property
End Class

''' <summary>A comment command.</summary>
Public Class Comment
    Private ReadOnly _data As CommandData

    Friend Sub New(data As CommandData)
        _data = data
    End Sub

    Public ReadOnly Property CommentType As ENUM_PCD_COMMENT_TYPES
        Get
            Return CType(Integer.Parse(_data.Key("comment").Trim), ENUM_PCD_COMMENT_TYPES)
        End Get
    End Property

    ''' <summary>Line n (1-based) of the comment, "" past the last line.</summary>
    Public Function GetLine(Line As Integer) As String
        Return If(_data.Key("line" & Line), "")
    End Function
End Class

''' <summary>A trace field command.</summary>
Public Class TraceField
    Private ReadOnly _data As CommandData

    Friend Sub New(data As CommandData)
        _data = data
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return If(_data.Key("name"), "")
        End Get
    End Property

    Public ReadOnly Property Value As String
        Get
            Return If(_data.Key("value"), "")
        End Get
    End Property
End Class

''' <summary>A point of the host's geometry; the callers only create it.</summary>
<Runtime.InteropServices.ProgId("PCDLRN.PointData")>
<Runtime.InteropServices.ComVisible(True)>
Public Class PointData
End Class

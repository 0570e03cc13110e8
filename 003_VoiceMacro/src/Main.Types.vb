Imports System.Xml.Serialization

''' <summary>
''' The data model nested in Main: profiles, macros and their actions, the run-time trigger lists,
''' the configuration and the enums. Profiles are saved, imported and exported through
''' XmlSerializer, so field names are the element names of the profile files.
''' </summary>
Partial Public Class Main

#Region "Enums"

    ''' <summary>
    ''' Action code in MacroAction.MacroType. An inactive action stores its code + 1000. Several names
    ''' share one code; the other action enums point at these values.
    ''' </summary>
    Public Enum MacroType
        Keyboard = 1
        Mouse = 2
        Pause = 3
        FindWindowAndActivate = 4
        StartStopListen = 5
        StartStopExecute = 6
        StartStopAutoProfile = 7
        StartStopShortCuts = 8
        MinRestToggleVM = 9
        MiniMaxiRestoreToggleVM = 9
        AbortAll = 10
        CloseWindow = 11
        WaitForWindow = 12
        StartStopScheduler = 13
        StartStopIgnoreCommands = 14
        KillProcess = 15
        StartStopControllers = 18
        ChangeRecognitionEngine = 19
        SwitchToProfile = 20
        SwitchProfile = 20
        AbortThis = 21
        RunOtherMacro = 22
        RunMacro = 22
        StopSound = 23
        ChangeTargetWindow = 25
        ChangeWindowTitle = 26
        ResizeMoveWindow = 27
        ResizeMoveTargetWindow = 27
        ChangeDisplayStyle = 28
        BlockInput = 30
        AbortProfile = 31
        SpeechToText = 40
        WriteToLog = 45
        OpenFile = 50
        PlaySound = 53
        SpeakText = 54
        InsertText = 55
        ClipboardCopyPaste = 56
        ShowDialog = 57
        ShowOSD = 58
        HideOSD = 59
        LoopStartOrEnd = 60
        [Loop] = 60
        Comment = 61
        ToggleOnOff = 62
        Rotate = 63
        ResetAllToggleRotate = 64
        RotateEnd = 65
        OnTimeOut = 66
        EndOnTimeOut = 67
        SetState = 68
        WaitForPixel = 70
        WaitForPixels = 70
        GetKeyState = 80
        SendVirtualKeys = 81
        ShowUI = 90
        Label = 100
        [Goto] = 101
        ExitMacro = 102
        ExitLoop = 103
        ContinueLoop = 104
        IfElseIf = 120
        ConditionElse = 121
        ConditionEnd = 122
        SendToPlugin = 150
        SetVariable = 200
    End Enum

    Public Enum MacroTypes
        Pause = MacroType.Pause
        SetActiveWindow = MacroType.FindWindowAndActivate
        CloseWindow = MacroType.CloseWindow
        WaitForWindow = MacroType.WaitForWindow
        TerminateApplication = MacroType.KillProcess
        SwitchProfile = MacroType.SwitchToProfile
        RunOtherMacro = MacroType.RunOtherMacro
        ChangeTargetWindow = MacroType.ChangeTargetWindow
        ChangeWindowTitle = MacroType.ChangeWindowTitle
        ResizeMoveWindow = MacroType.ResizeMoveWindow
        ChangeDisplayStyle = MacroType.ChangeDisplayStyle
        WriteToLogFile = MacroType.WriteToLog
        Open = MacroType.OpenFile
        PlaySound = MacroType.PlaySound
        SpeakText = MacroType.SpeakText
        InsertText = MacroType.InsertText
        ShowDialog = MacroType.ShowDialog
        OpenDialog = MacroType.ShowDialog
        ShowOSD = MacroType.ShowOSD
        HideOSD = MacroType.HideOSD
        CommentAction = MacroType.Comment
        comment = MacroType.Comment
        Toggle_OnOff = MacroType.ToggleOnOff
        GetKeyState = MacroType.GetKeyState
        SendVirtualKeys = MacroType.SendVirtualKeys
        ShowUI = MacroType.ShowUI
        GOTOAndLabel = MacroType.Label
        labelset = MacroType.Label
        GotoAction = MacroType.Goto
        gotolabel = MacroType.Goto
        IfElseIf = MacroType.IfElseIf
        SendToPlugin = MacroType.SendToPlugin
        SetVariable = MacroType.SetVariable
    End Enum

    Public Enum MacroActionType
        ChangeTargetWindow = MacroType.ChangeTargetWindow
        ChangeWinStyle = MacroType.ChangeDisplayStyle
        SpeechToText = MacroType.SpeechToText
        SpeakText = MacroType.SpeakText
    End Enum

    Public Enum Macro_Types
        SendVirtualKeys = MacroType.SendVirtualKeys
    End Enum

    Public Enum eActionType
        ShowUI = MacroType.ShowUI
        SetVariable = MacroType.SetVariable
    End Enum

    ''' <summary>INT_EVALUATE_MATH: the SetVariable action, whose value is evaluated as arithmetic.</summary>
    Public Enum MActions
        INT_EVALUATE_MATH = MacroType.SetVariable
    End Enum

    Public Enum ActionType
        ActionChgWindowTitle = MacroType.ChangeWindowTitle
    End Enum

    Public Enum modePluginActions
        InsertText = MacroType.InsertText
    End Enum

    ''' <summary>Corner a relative position is measured from (index in the corner combo boxes).</summary>
    Public Enum RelativePosCorners
        TopLeft = 0
        TopRight = 1
        BtmLeft = 2
        BtmRight = 3
        Center = 4
    End Enum

    Public Enum DisplayStyle
        Normal = 1
        Minimize = 2
        Maximize = 3
    End Enum

    Public Enum DisplayStyles
        NORMAL = DisplayStyle.Normal
        MINIMIZED = DisplayStyle.Minimize
        MAXIMIZED = DisplayStyle.Maximize
    End Enum

    Public Enum BorderActions
        HIDE = 1
        UNHIDE = 2
        TOGGLE = 3
    End Enum

    ''' <summary>MacroAction.Clipboard: 0 copies, any other value pastes.</summary>
    Public Enum ClipboardCopyPaste
        Copy = 0
    End Enum

    ''' <summary>
    ''' ShowOSDAction.StartPosition, in the order of the position buttons of AddOSD. It shadows the
    ''' form's StartPosition property: inside Main that property is MyBase.StartPosition.
    ''' </summary>
    Public Shadows Enum StartPosition
        TopLeft = 0
        TopCenter = 1
        TopRight = 2
        Center = 3
        BottomLeft = 4
        BottomCenter = 5
        BottomRight = 6
        Manual = 7
    End Enum

    ''' <summary>The same positions under the names OSD uses.</summary>
    Public Enum ScreenPosition
        Oben_Links = StartPosition.TopLeft
        Oben_Mitte = StartPosition.TopCenter
        Oben_Rechts = StartPosition.TopRight
        Mitte = StartPosition.Center
        Unten_Links = StartPosition.BottomLeft
        Unten_Mitte = StartPosition.BottomCenter
        Unten_Rechts = StartPosition.BottomRight
        Manuell = StartPosition.Manual
    End Enum

#End Region

#Region "Profiles and macros"

    ''' <summary>
    ''' One profile; the root element of the profile files. = and &lt;&gt; compare all saved
    ''' values, so a default profile (Nothing) equals only an empty slot.
    ''' </summary>
    Public Structure VoiceMacroProfile
        Public GUID As String
        Public ProfileName As String
        Public TargetWindow As String
        Public TargetExecutable As String
        Public LockProfile As Boolean
        Public TargetProfiles As String
        Public AutoActivateMacro As String
        Public AutoDeactivateMacro As String
        Public Inactive As Boolean
        Public Groups() As Group
        Public Commands() As Commands

        ''' <summary>A copy that shares no array with this profile.</summary>
        Public Function Deepclone() As VoiceMacroProfile
            Dim c As VoiceMacroProfile = Me
            If Groups IsNot Nothing Then c.Groups = CType(Groups.Clone, Group())
            If Commands IsNot Nothing Then
                c.Commands = New Commands(Commands.Length - 1) {}
                For i As Integer = 0 To Commands.Length - 1
                    c.Commands(i) = Commands(i).Deepclone
                Next
            End If
            Return c
        End Function

        Public Shared Operator =(ByVal a As VoiceMacroProfile, ByVal b As VoiceMacroProfile) As Boolean
            Return a.GUID = b.GUID AndAlso SameSavedValues(a, b)
        End Operator

        Public Shared Operator <>(ByVal a As VoiceMacroProfile, ByVal b As VoiceMacroProfile) As Boolean
            Return Not a = b
        End Operator
    End Structure

    ''' <summary>A macro group; Groups(0) is the unnamed "[no group]" entry.</summary>
    Public Structure Group
        Public Name As String
        Public Hidden As Boolean
        Public Prefixes As String
        Public Suffixes As String
        Public PrefixesSuffixes As String
    End Structure

    ''' <summary>
    ''' One macro: its triggers and its actions. = and &lt;&gt; compare all saved values (Nothing = no
    ''' command loaded).
    ''' </summary>
    Public Structure Commands
        Public GUID As String
        Public Group As String
        Public Description As String
        Public RecocnitionText As String
        Public ShortCut As ShortCut
        Public Controller As Controller
        Public Schedulers() As Scheduler
        Public UseRecognition As Boolean
        Public UseShortCut As Boolean
        Public UseController As Boolean
        Public UseScheduler As Boolean
        Public Repeat As Boolean
        ''' <summary>0 = repeat endlessly.</summary>
        Public RepeatCount As Integer
        Public OnlyIfTargetWinActive As Boolean
        Public ActivateTargetWin As Boolean
        Public OnlyOneThread As Boolean
        Public Inactive As Boolean
        Public IgnoreGroupAffixes As Boolean
        Public MacroActions() As MacroAction

        ''' <summary>A copy that shares no array or list with this macro, down to the actions' lists.</summary>
        Public Function Deepclone() As Commands
            Dim c As Commands = Me
            If Schedulers IsNot Nothing Then c.Schedulers = CType(Schedulers.Clone, Scheduler())
            If MacroActions IsNot Nothing Then
                c.MacroActions = CType(MacroActions.Clone, MacroAction())
                For i As Integer = 0 To c.MacroActions.Length - 1
                    With c.MacroActions(i)
                        If .SpeechToText.ttsPhrases IsNot Nothing Then .SpeechToText.ttsPhrases = CType(.SpeechToText.ttsPhrases.Clone, ttsPhrase())
                        .ShowOSD = .ShowOSD.Deepclone
                        If .ShowUI.UIElements IsNot Nothing Then
                            Dim elements As New List(Of UIElement)
                            For Each u As UIElement In .ShowUI.UIElements
                                elements.Add(u.Clone)
                            Next
                            .ShowUI.UIElements = elements
                        End If
                    End With
                Next
            End If
            Return c
        End Function

        Public Shared Operator =(ByVal a As Commands, ByVal b As Commands) As Boolean
            Return a.GUID = b.GUID AndAlso SameSavedValues(a, b)
        End Operator

        Public Shared Operator <>(ByVal a As Commands, ByVal b As Commands) As Boolean
            Return Not a = b
        End Operator
    End Structure

    ''' <summary>
    ''' True when both values give the same XmlSerializer output, so only saved fields count. An
    ''' empty string or array counts the same as Nothing.
    ''' </summary>
    Private Shared Function SameSavedValues(ByVal a As Object, ByVal b As Object) As Boolean
        Dim x As New XmlSerializer(a.GetType)
        Dim wa As New IO.StringWriter, wb As New IO.StringWriter
        x.Serialize(wa, a)
        x.Serialize(wb, b)
        Dim empty As String = "\s*<\w+ />"
        Return System.Text.RegularExpressions.Regex.Replace(wa.ToString, empty, "") = System.Text.RegularExpressions.Regex.Replace(wb.ToString, empty, "")
    End Function

    ''' <summary>Keyboard and mouse trigger of a macro.</summary>
    Public Structure ShortCut
        Public Key As Keys
        ''' <summary>0 press, 1 down, 2 up.</summary>
        Public OnKeyAction As Short
        Public lShift, rShift, Alt, rCTRL, lCTRL, LWin, RWin, ALTGR As Boolean
        Public lButton, rButton, mButton, xButton1, xButton2 As Boolean
        Public ScrollUp, ScrollDown, ScrollLeft, ScrollRight As Boolean
        ''' <summary>0 or 1 single, 2 double, 3 triple.</summary>
        Public Clicks As Short
        Public PassThrough As Boolean
        Public IgnoreModifiers As Boolean
    End Structure

    ''' <summary>
    ''' Game controller trigger of a macro. au and ID are the controller number under the names the
    ''' callers use; the files store it as element Controller. = compares the settings.
    ''' </summary>
    Public Structure Controller
        <XmlElement("Controller")>
        Public ControllerIndex As Short
        Public Button As Short
        Public ControllerModifier As Short
        Public ButtonModifier As Short
        ''' <summary>1 to 3.</summary>
        Public Clicks As Short
        ''' <summary>1 down, 2 up.</summary>
        Public OnBtnAction As Short
        Public IgnoreModifiers As Boolean
        ''' <summary>Run-time state of the modifier button.</summary>
        <XmlIgnore>
        Public ModifierPressed As Boolean

        <XmlIgnore>
        Public Property au As Short
            Get
                Return ControllerIndex
            End Get
            Set(value As Short)
                ControllerIndex = value
            End Set
        End Property

        <XmlIgnore>
        Public Property ID As Short
            Get
                Return ControllerIndex
            End Get
            Set(value As Short)
                ControllerIndex = value
            End Set
        End Property

        Public Shared Operator =(ByVal a As Controller, ByVal b As Controller) As Boolean
            Return a.ControllerIndex = b.ControllerIndex AndAlso a.Button = b.Button AndAlso a.ControllerModifier = b.ControllerModifier AndAlso
                a.ButtonModifier = b.ButtonModifier AndAlso a.Clicks = b.Clicks AndAlso a.OnBtnAction = b.OnBtnAction AndAlso a.IgnoreModifiers = b.IgnoreModifiers
        End Operator

        Public Shared Operator <>(ByVal a As Controller, ByVal b As Controller) As Boolean
            Return Not a = b
        End Operator
    End Structure

    ''' <summary>One schedule of a macro. The last four fields are SetScheduler's run-time state.</summary>
    Public Structure Scheduler
        Public Active As Boolean
        Public StartDayChecked As Boolean
        Public StartDate As DateTime
        ''' <summary>Bit mask, Monday = 1 to Sunday = 64.</summary>
        Public Weekday As Integer
        Public EveryChecked As Boolean
        Public EveryValue As Integer
        Public EveryUnit As Byte
        Public StartTimeChecked As Boolean
        Public StartTime As DateTime
        Public FromToChecked As Boolean
        Public FromToTimeStart As DateTime
        Public FromToTimeEnd As DateTime
        Public ForTimeChecked As Boolean
        Public ForValue As Integer
        ''' <summary>0 s, 1 min, 2 h.</summary>
        Public ForUnit As Byte
        Public RepeatChecked As Boolean
        ''' <summary>0 = unlimited.</summary>
        Public RepeatTimes As Integer
        Public RepeatValue As Integer
        ''' <summary>0 s, 1 min, 2 h.</summary>
        Public RepeatUnit As Byte
        Public EndDateChecked As Boolean
        Public EndTimeChecked As Boolean
        Public EndDateTime As DateTime
        <XmlIgnore> Public LastEvent As DateTime
        <XmlIgnore> Public NextEvent As DateTime
        <XmlIgnore> Public RepeatCount As Integer
        <XmlIgnore> Public HasStarted As Boolean
    End Structure

#End Region

#Region "Actions"

    ''' <summary>
    ''' One step of a macro. MacroType (code + 1000 when inactive) tells which of the other fields
    ''' holds its settings.
    ''' </summary>
    Public Structure MacroAction
        Public MacroType As Integer
        Public Keyboard As KeyboardAction
        Public Mouse As MouseAction
        ''' <summary>Milliseconds.</summary>
        Public Pause As Long
        Public FindWindowAndActivate As String
        ''' <summary>StartStop* and MinRestToggleVM: 0 stop/minimize, 1 start/restore, 2 toggle.</summary>
        Public StartStopListen As Short
        Public StartStopExecute As Short
        Public StartStopAutoProfile As Short
        Public StartStopShortCuts As Short
        Public MinRestToggleVM As Short
        Public CloseWindow As CloseWindowAction
        Public WaitForWindow As WaitForWindowAction
        Public StartStopScheduler As Short
        Public StartStopIgnoreCommands As Short
        Public KillProcess As KillProcessAction
        Public StartStopControllers As Short
        Public ChangeEngine As String
        Public SwitchToProfile As SwitchToProfileAction
        Public RunOtherMacro As RunOtherMacroAction
        Public ChangeTargetWindow As ChangeTargetWindowAction
        Public ChangeWindowTitle As ChangeWindowTitleAction
        Public ResizeMoveWindow As ResizeMoveWindowAction
        Public ChangeDisplayStyle As ChangeWindowStyleAction
        Public BlockInput As Boolean
        Public SpeechToText As SpeechToTextAction
        Public WriteToLog As WriteToLogAction
        Public OpenFileAction As OpenFileAction
        Public PlaySound As PlaySoundAction
        Public SpeakText As SpeakTextAction
        Public InsertText As InsertTextAction
        ''' <summary>0 copy, else paste (ClipboardCopyPaste).</summary>
        Public Clipboard As Integer
        Public ShowDialog As ShowDialogAction
        Public ShowOSD As ShowOSDAction
        ''' <summary>Name of the OSD to hide.</summary>
        Public HideOSD As String
        Public LoopAction As LoopAction
        Public Comment As String
        Public Toggle As ToggleAction
        Public SetState As SetStateAction
        Public WaitForPixel As WaitForPixelAction
        Public GetKeyState As GetKeyStateAction
        Public SendVirtualKeys As SendVirtualKeysAction
        Public ShowUI As ShowUIAction
        Public Label As String
        Public GotoLabel As String
        Public IfElseIf As IfElseIfAction
        Public SendToPlugin As SendToPluginAction
        Public SetVariable As SetVariableAction

        Public Enum ActionType
            AddLabel = Main.MacroType.Label
            GotoLabel = Main.MacroType.Goto
        End Enum

        Public Enum enuMacroType
            macToggle = Main.MacroType.ToggleOnOff
            macRotate = Main.MacroType.Rotate
            macSetState = Main.MacroType.SetState
        End Enum
    End Structure

    Public Structure KeyboardAction
        Public Key As Keys
        ''' <summary>1 down, 2 up, other values a full press.</summary>
        Public ClickDownUp As Short
        Public lShift, rShift, Alt, rCTRL, lCTRL, LWin, RWin, ALTGR As Boolean
        ''' <summary>Milliseconds.</summary>
        Public ClickDuration As Integer
    End Structure

    ''' <summary>A position as text; X and Y may hold variable placeholders.</summary>
    Public Structure TextPoint
        Public X As String
        Public Y As String
    End Structure

    ''' <summary>A size as text; Width and Height may hold variable placeholders.</summary>
    Public Structure TextSize
        Public Width As String
        Public Height As String
    End Structure

    Public Structure MouseAction
        Public Move As Boolean
        Public Click As Boolean
        Public Scroll As Boolean
        Public Position As TextPoint
        ''' <summary>Buttons: -1 click, 1 down, 2 up.</summary>
        Public lButton As Short
        Public mButton As Short
        Public rButton As Short
        Public xButton1 As Short
        Public xButton2 As Short
        Public Clicks As Short
        Public ClickDuration As Integer
        ''' <summary>Wheel delta, positive up, negative down.</summary>
        Public ScrollDistance As Integer
        Public RelativeToWindowPos As Boolean
        ''' <summary>RelativePosCorners.</summary>
        Public RelativePosCorner As Short
        Public RelativeToCurrentPos As Boolean
        Public RelativeToLastSetPos As Boolean
        Public ReturnToOldLocation As Boolean
    End Structure

    Public Structure CloseWindowAction
        Public WindowName As String
    End Structure

    Public Structure WaitForWindowAction
        Public WindowName As String
        Public AbortTimeOut As Boolean
        ''' <summary>Milliseconds.</summary>
        Public Timeout As Long
    End Structure

    Public Structure KillProcessAction
        Public ProcessName As String
    End Structure

    Public Structure SwitchToProfileAction
        Public ProfileGUID As String
    End Structure

    Public Structure RunOtherMacroAction
        ''' <summary>A profile GUID or "[Current profile]".</summary>
        Public ProfileGUID As String
        Public MacroGUID As String
        ''' <summary>"profileGUID/macroGUID" after placeholders are resolved.</summary>
        Public Variable As String
        Public RunOnlyOneThread As Boolean
        Public Sync As Boolean
    End Structure

    Public Structure ChangeTargetWindowAction
        Public TargetWindow As String
    End Structure

    Public Structure ChangeWindowTitleAction
        Public Title As String
    End Structure

    ''' <summary>Sizes and positions are text and may hold variable placeholders.</summary>
    Public Structure ResizeMoveWindowAction
        Public WindowTitle As String
        Public Resize As Boolean
        Public ResizeWidth As String
        Public ResizeHeight As String
        Public Move As Boolean
        Public MoveX As String
        Public MoveY As String
    End Structure

    Public Structure ChangeWindowStyleAction
        Public WindowTitle As String
        Public SetStyle As Boolean
        ''' <summary>DisplayStyle.</summary>
        Public Style As Integer
        Public SetTransparency As Boolean
        ''' <summary>0 to 255.</summary>
        Public Transparency As Integer
        Public SetTopMost As Boolean
        Public TopMost As Boolean
        Public SetBorder As Boolean
        ''' <summary>BorderActions.</summary>
        Public Border As Integer
    End Structure

    Public Structure ttsPhrase
        Public Phrase As String
        ''' <summary>0 none, 1 confirm, 2 confirm and exit.</summary>
        Public AutoAction As Integer
    End Structure

    Public Structure SpeechToTextAction
        Public SpeechToTextFile As String
        Public ttsPhrases() As ttsPhrase
        Public CommandExit As String
        Public CommandConfirm As String
        Public CommandDelete As String
        Public CommandAbort As String
        Public WriteAll As Boolean
        Public PlaySounds As Boolean
        Public Volume As Integer
    End Structure

    Public Structure WriteToLogAction
        Public Text As String
        Public Label As String
        Public ColorR As Integer
        Public ColorG As Integer
        Public ColorB As Integer
    End Structure

    Public Structure OpenFileAction
        Public FileName As String
        Public Arguments As String
        Public WorkingDirectory As String
        ''' <summary>ProcessWindowStyle value.</summary>
        Public WindowStyle As Integer
        Public WaitForExit As Boolean
    End Structure

    ''' <summary>Device, volume and start/end are text and may hold variable placeholders.</summary>
    Public Structure PlaySoundAction
        ''' <summary>One file, or a ";" list to pick from at random.</summary>
        Public AudioFile As String
        Public SoundDevice As String
        Public Volume As String
        Public Sync As Boolean
        Public PlayStart As String
        Public PlayEnd As String
    End Structure

    Public Structure SpeakTextAction
        Public Text As String
        ''' <summary>"" or "0" = default device.</summary>
        Public SoundDevice As String
        Public Volume As Integer
        Public Speed As Integer
        ''' <summary>"Default" keeps the synthesizer's voice.</summary>
        Public Voice As String
        Public Sync As Boolean
    End Structure

    Public Structure InsertTextAction
        Public Text As String
        Public UseKeyboard As Boolean
        Public UseAlternative As Boolean
        Public ClickDuration As Integer
        Public ClickDelay As Integer
    End Structure

    Public Structure ShowDialogAction
        Public Title As String
        Public Text As String
        Public Button1 As String
        Public Button2 As String
        Public Button3 As String
        ''' <summary>0 center screen, 1 default location, 2 ManualPosition.</summary>
        Public StartPosition As Integer
        Public ManualPosition As Point
        Public WaitForClose As Boolean
        Public UseTimeOut As Boolean
        ''' <summary>Milliseconds.</summary>
        Public Timeout As Long
    End Structure

    ''' <summary>A font by value; Nothing = not set.</summary>
    Public Structure UIFont
        Public Name As String
        ''' <summary>FontStyle value.</summary>
        Public Style As Integer
        ''' <summary>Points.</summary>
        Public Size As Single
        Public GDICharset As Byte

        Public Shared Operator =(ByVal a As UIFont, ByVal b As UIFont) As Boolean
            Return a.Name = b.Name AndAlso a.Style = b.Style AndAlso a.Size = b.Size AndAlso a.GDICharset = b.GDICharset
        End Operator

        Public Shared Operator <>(ByVal a As UIFont, ByVal b As UIFont) As Boolean
            Return Not a = b
        End Operator
    End Structure

    Public Structure OSDTextElement
        Public Text As String
        ''' <summary>ContentAlignment value.</summary>
        Public Align As Integer
        Public Font As UIFont
        Public ColorR As Integer
        Public ColorG As Integer
        Public ColorB As Integer
        Public PositionY As Integer
    End Structure

    Public Structure ShowOSDAction
        Public OSDName As String
        Public OSDTextElements() As OSDTextElement
        ''' <summary>StartPosition (ScreenPosition).</summary>
        Public StartPosition As Integer
        Public Width As Integer
        Public Height As Integer
        ''' <summary>Screen device name.</summary>
        Public DisplayName As String
        Public ManualPosition As TextPoint
        ''' <summary>Seconds; below 0.3 seconds per character; 0 or less stays until hidden.</summary>
        Public DisplayTime As Double
        ''' <summary>Percent.</summary>
        Public Transparency As Integer

        ''' <summary>A copy with its own text element array.</summary>
        Public Function Deepclone() As ShowOSDAction
            Dim c As ShowOSDAction = Me
            If OSDTextElements IsNot Nothing Then c.OSDTextElements = CType(OSDTextElements.Clone, OSDTextElement())
            Return c
        End Function
    End Structure

    Public Structure LoopAction
        ''' <summary>True loop start, False loop end.</summary>
        Public LoopStartStop As Boolean
        ''' <summary>"0" = endless; may hold a variable placeholder.</summary>
        Public LoopCount As String
    End Structure

    Public Structure ToggleAction
        ''' <summary>1 = the On marker, else the Off marker.</summary>
        Public ToggleOnOff As Short
        ''' <summary>Run-time state of the toggle.</summary>
        <XmlIgnore> Public Toggle As Boolean
    End Structure

    Public Structure SetStateAction
        ''' <summary>A profile GUID or "[Current profile]".</summary>
        Public ProfileGUID As String
        Public MacroGUID As String
        Public ToggleSet As Boolean
        ''' <summary>0 off, 1 on, 2 toggle.</summary>
        Public ToggleOnOff As Short
        Public RotateSet As Boolean
        Public RotateSetIndex As Integer
    End Structure

    Public Structure WaitForPixelAction
        Public RelativeToWindowPos As Boolean
        Public CaptureMouseOnly As Boolean
        ''' <summary>RelativePosCorners.</summary>
        Public RelativePosCorner As Short
        Public Position As TextPoint
        Public ColorRed As Integer
        Public ColorGreen As Integer
        Public ColorBlue As Integer
        ''' <summary>Milliseconds.</summary>
        Public Timeout As Long
        Public Radius As Integer
        ''' <summary>0 none, 1 X, 2 Y.</summary>
        Public RestrictXorY As Short
        Public RestrictPixel As Integer
        ''' <summary>Milliseconds.</summary>
        Public Pollrate As Integer
        Public Tolerance As Integer
        Public WaitForDisappear As Boolean
        Public ExitLoop As Boolean
    End Structure

    Public Structure GetKeyStateAction
        Public Key As Keys
        Public VariableName As String
        Public GetToggle As Boolean
        Public WaitForKey As Boolean
        Public DownOnUpOff As Boolean
        ''' <summary>Milliseconds.</summary>
        Public Timeout As Long
    End Structure

    Public Structure SendVirtualKeysAction
        Public KeyCodes As String
        Public ClickDuration As Integer
        Public ClickDelay As Integer
        Public SendToAnotherWindow As Boolean
        Public TargetWindow As String
    End Structure

    Public Structure IfElseIfAction
        ''' <summary>True If, False ElseIf.</summary>
        Public IfOrElseIf As Boolean
        Public Condition As String
    End Structure

    Public Structure SendToPluginAction
        Public PluginName As String
        Public PluginID As String
        Public Param1 As String
        Public Param2 As String
        Public Param3 As String
        Public Synch As Boolean
    End Structure

    Public Structure SetVariableAction
        Public Name As String
        Public Value As String
    End Structure

    ''' <summary>A colour by value; Nothing = not set.</summary>
    Public Structure UIColor
        Public A As Integer
        Public R As Integer
        Public G As Integer
        Public B As Integer

        Public Function ToColor() As Color
            Return Color.FromArgb(A, R, G, B)
        End Function

        Public Shared Operator =(ByVal x As UIColor, ByVal y As UIColor) As Boolean
            Return x.A = y.A AndAlso x.R = y.R AndAlso x.G = y.G AndAlso x.B = y.B
        End Operator

        Public Shared Operator <>(ByVal x As UIColor, ByVal y As UIColor) As Boolean
            Return Not x = y
        End Operator
    End Structure

    ''' <summary>Flat button colours of a UI element; Nothing = not set.</summary>
    Public Class UIFlatAppearance
        Public BorderColor As UIColor
        Public BorderSize As Integer
        Public CheckedBackColor As UIColor
        Public MouseDownBackColor As UIColor
        Public MouseOverBackColor As UIColor
    End Class

    ''' <summary>
    ''' One control of a ShowUI window. Numbers that configure the control hold the values of the
    ''' matching Windows Forms enums. Var* fields name variables that replace the value at run time.
    ''' </summary>
    Public Class UIElement
        Public Anchor As Integer
        Public AutoSize As Boolean
        Public BackColor As UIColor
        Public BorderStyle As Integer
        Public Checked As Boolean
        Public CustomFormat As String
        Public Dock As Integer
        Public Enabled As Boolean
        Public Font As UIFont
        Public ForeColor As UIColor
        Public FlatStyle As Integer
        Public FlatAppearance As UIFlatAppearance
        Public Format As String
        ''' <summary>One item per line.</summary>
        Public Items As String
        ''' <summary>Increment, Maximum and Minimum: decimals as text.</summary>
        Public Increment As String
        Public Location As TextPoint
        Public Maximum As String
        Public Minimum As String
        Public Multiline As Boolean
        Public Name As String
        Public Size As TextSize
        Public TabStop As Boolean
        Public TabIndex As Integer
        Public Text As String
        Public PasswordChar As String
        Public TextAlign As Integer
        ''' <summary>Button, Label, CheckBox, RadioButton, TextBox, ListBox, DateTimePicker, NumericUpDown or Panel.</summary>
        Public Type As String
        Public Value As String
        Public ToolTip As String
        Public ButtonGroup As String
        Public ResultVariable As String
        Public VarToolTip As String
        Public VarText As String
        Public VarItems As String
        Public VarValue As String
        Public VarChecked As String
        Public VarEnabled As String
        Public VarPasswordChar As String

        ''' <summary>A copy that shares no object with this element.</summary>
        Public Function Clone() As UIElement
            Dim c As UIElement = DirectCast(MemberwiseClone(), UIElement)
            If FlatAppearance IsNot Nothing Then
                c.FlatAppearance = New UIFlatAppearance With {.BorderColor = FlatAppearance.BorderColor, .BorderSize = FlatAppearance.BorderSize,
                    .CheckedBackColor = FlatAppearance.CheckedBackColor, .MouseDownBackColor = FlatAppearance.MouseDownBackColor,
                    .MouseOverBackColor = FlatAppearance.MouseOverBackColor}
            End If
            Return c
        End Function
    End Class

    Public Structure ShowUIAction
        Public UIText As String
        Public VarUIText As String
        ''' <summary>FormStartPosition value; 0 (Manual) uses Location.</summary>
        Public UIStartPosition As Integer
        Public AutoSize As Boolean
        Public BackColor As UIColor
        Public Font As UIFont
        Public ForeColor As UIColor
        ''' <summary>X = "" means no stored location.</summary>
        Public Location As TextPoint
        Public Size As TextSize
        Public UIElements As List(Of UIElement)
    End Structure

#End Region

#Region "Run-time lists, plug-ins, configuration"

    ''' <summary>One hotkey for HookHandler: the macro it starts and its press state.</summary>
    Public Structure HotkeyCollection
        Public ShortCut As ShortCut
        Public ProfileIndex As Integer
        Public CommandIndex As Integer
        ''' <summary>Another entry has the same trigger.</summary>
        Public HasMoreOfThis As Boolean
        Public IsHandled As Boolean
        Public IsMouse As Boolean
        Public PassTrough As Boolean
        Public HasPressed As Boolean
        Public Clicked As Integer
        ''' <summary>DateTime ticks.</summary>
        Public DoubleClickTimer As Long
    End Structure

    ''' <summary>One controller trigger for DirectInputHandler: the macro it starts and its press state.</summary>
    Public Structure ControllerCollection
        Public Controller As Controller
        Public ProfileIndex As Integer
        Public CommandIndex As Integer
        Public HasMoreOfThis As Boolean
        Public Clicked As Integer
        ''' <summary>DateTime ticks.</summary>
        Public DoubleClickTimer As Long
    End Structure

    ''' <summary>A loaded plug-in, key of Main._Plugins.</summary>
    Public Structure Plugin
        Public DisplayName As String
        Public Description As String
        Public ID As String
    End Structure

    ''' <summary>Program settings (Main._AppConfig).</summary>
    Public Structure AppConfig
        Public AddMacroWinPos As Point
        Public AddMacroWinSize As Size
        Public MacrosWinPos As Point
        ''' <summary>Height 0 = nothing stored yet.</summary>
        Public MacrosWinSize As Size
        Public GroupWinPos As Point
        Public GroupWinSize As Size
        Public AlwaysShowTrayIcon As Boolean
        Public DarkMode As Boolean
        Public DefaultProfile As String
        Public GlobalProfile As String
        Public ImportExportDir As String
        ''' <summary>Description of the recognizer.</summary>
        Public RecognizerEngine As String
        ''' <summary>WordWeight, DictWeight: 0 to 1.</summary>
        Public WordWeight As Double
        Public DictWeight As Double
        ''' <summary>0 to 100, 0 = off.</summary>
        Public ConfidentThres As Short
        Public ProcessFailed As Boolean
        ''' <summary>Sound file played when a phrase is not recognized.</summary>
        Public SoundRecognizerFailed As String
        ''' <summary>Milliseconds, except InitialSilenceTimeout in seconds.</summary>
        Public BabbleTimeout As Integer
        Public InitialSilenceTimeout As Integer
        Public EndSilenceTimeout As Integer
        Public EndSilenceTimeoutAmbiguous As Integer
        Public WasUsingController As Boolean
    End Structure

#End Region

End Class

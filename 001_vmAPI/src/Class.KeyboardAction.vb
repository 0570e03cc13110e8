''' <summary>
''' One key press for vmCommand.SendKey; the host copies these members by name.
''' ClickDownUp: 1 presses only, 2 releases only, anything else presses and releases.
''' ClickDuration is in milliseconds.
''' </summary>
Public Structure KeyboardAction
    Public Key As Keys
    Public ClickDownUp As Short
    Public lShift As Boolean
    Public rShift As Boolean
    Public Alt As Boolean
    Public rCTRL As Boolean
    Public lCTRL As Boolean
    Public LWin As Boolean
    Public RWin As Boolean
    Public ALTGR As Boolean
    Public ClickDuration As Integer
End Structure

''' <summary>
''' Turns a numeric key code into a short, human-readable key label for display. One Select Case
''' lists the named keys, digits, letters, numeric-pad keys, F1 to F16 and punctuation. Any code not
''' listed comes back as its own decimal text. The function keeps no state, so it can be called from
''' anywhere and in any order.
''' </summary>
Module KeysToString
    Public Function KeycodeToKeyString(ByVal Keycode As Integer) As String
        ' res gets a value in every branch, Case Else included, so the function never returns
        ' Nothing.
        Dim res As String
        ' Cases match by value, so their order has no effect, as with 144 placed after 222; each
        ' code may appear in only one case, since a later duplicate would never be reached.
        Select Case Keycode
            Case 8
                res = "Backspace"
            Case 9
                res = "Tab"
            Case 13
                res = "Enter"
            Case 19
                res = "Pause"
            Case 20
                res = "Caps Lock"
            Case 27
                res = "Esc"
            Case 32
                res = "Space"
            Case 33
                res = "Page Up"
            Case 34
                res = "Page Down"
            Case 35
                res = "End"
            Case 36
                res = "Home"
            Case 37
                res = "Left"
            Case 38
                res = "Up"
            Case 39
                res = "Right"
            Case 40
                res = "Down"
            Case 44
                res = "Print Screen"
            Case 45
                res = "Insert"
            Case 46
                res = "Delete"
            ' Digit and letter keys return the character whose character code equals the key code,
            ' so 48 gives "0" and 65 gives an uppercase "A"; no shifted or lowercase form is ever
            ' produced.
            Case 48
                res = "0"
            Case 49
                res = "1"
            Case 50
                res = "2"
            Case 51
                res = "3"
            Case 52
                res = "4"
            Case 53
                res = "5"
            Case 54
                res = "6"
            Case 55
                res = "7"
            Case 56
                res = "8"
            Case 57
                res = "9"
            Case 65
                res = "A"
            Case 66
                res = "B"
            Case 67
                res = "C"
            Case 68
                res = "D"
            Case 69
                res = "E"
            Case 70
                res = "F"
            Case 71
                res = "G"
            Case 72
                res = "H"
            Case 73
                res = "I"
            Case 74
                res = "J"
            Case 75
                res = "K"
            Case 76
                res = "L"
            Case 77
                res = "M"
            Case 78
                res = "N"
            Case 79
                res = "O"
            Case 80
                res = "P"
            Case 81
                res = "Q"
            Case 82
                res = "R"
            Case 83
                res = "S"
            Case 84
                res = "T"
            Case 85
                res = "U"
            Case 86
                res = "V"
            Case 87
                res = "W"
            Case 88
                res = "X"
            Case 89
                res = "Y"
            Case 90
                res = "Z"
            Case 93
                res = "App Key"
            ' The numeric-pad digits run in order, so the label's digit is the code minus 96: 99
            ' gives "Num 3".
            Case 96
                res = "Num 0"
            Case 97
                res = "Num 1"
            Case 98
                res = "Num 2"
            Case 99
                res = "Num 3"
            Case 100
                res = "Num 4"
            Case 101
                res = "Num 5"
            Case 102
                res = "Num 6"
            Case 103
                res = "Num 7"
            Case 104
                res = "Num 8"
            Case 105
                res = "Num 9"
            Case 106
                res = "Num Multiply"
            Case 107
                res = "Num Plus"
            Case 108
                res = "Num Enter"
            Case 109
                res = "Num Minus"
            Case 110
                res = "Num Del"
            Case 111
                res = "Num Divide"
            ' Function keys follow the same pattern with an offset of 111, so 123 gives "F12";
            ' only F1 to F16 are listed, and 128 falls through to Case Else and gives "128".
            Case 112
                res = "F1"
            Case 113
                res = "F2"
            Case 114
                res = "F3"
            Case 115
                res = "F4"
            Case 116
                res = "F5"
            Case 117
                res = "F6"
            Case 118
                res = "F7"
            Case 119
                res = "F8"
            Case 120
                res = "F9"
            Case 121
                res = "F10"
            Case 122
                res = "F11"
            Case 123
                res = "F12"
            Case 124
                res = "F13"
            Case 125
                res = "F14"
            Case 126
                res = "F15"
            Case 127
                res = "F16"
            ' Punctuation keys return only the unshifted symbol, so 187 gives "=" and never "+".
            Case 186
                res = ";"
            Case 187
                res = "="
            Case 188
                res = ","
            Case 189
                res = "-"
            Case 190
                res = "."
            Case 191
                res = "/"
            Case 192
                res = "`"
            Case 219
                res = "["
            Case 220
                res = "\"
            Case 221
                res = "]"
            Case 222
                res = "'"
            Case 144
                res = "Num Lock"
            Case 145
                res = "Scroll Lock"
            ' Unlisted codes, including gaps such as 91 and negative values, return their decimal
            ' text, so 91 gives "91". Labels are therefore not unique: code 0 gives "0", the same
            ' text as digit key 48, so a label can't be mapped back to one code.
            Case Else
                res = CStr(Keycode)
        End Select
        Return res
    End Function
End Module

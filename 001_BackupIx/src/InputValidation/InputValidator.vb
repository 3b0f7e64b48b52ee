' Validates numeric user input against inclusive bounds, either by checking a given string or by
' prompting until the entry is acceptable. Both paths round the number before comparing it and
' report each rejection in a message box whose text comes from DecodeBase64Unicode.
Imports StringHelpers.StringDecoder

Namespace InputValidation
    Module InputValidator

        ''' <summary>
        ''' Returns Boolean values boxed as Object. The first failing check shows its message and
        ''' returns False, so at most one message appears per call.
        ''' </summary>
        Public Function ValidateNumericInRange(value As String, fieldName As String, minimum As Double, maximum As Double) As Object
            If Not IsNumeric(value) Then
                MsgBox(fieldName & DecodeBase64Unicode("IABkAG8AaQB0ACAA6gB0AHIAZQAgAHUAbgAgAG4AbwBtAGIAcgBlAA=="), MsgBoxStyle.Exclamation)
                Return False
            End If
            ' Rounded first as CInt would (halves to even), so "2.6" is checked as 3; a number too
            ' large for CInt is then above the maximum.
            Dim number As Double = Math.Round(CDbl(value))
            If number < minimum Then
                MsgBox(fieldName & DecodeBase64Unicode("IABkAG8AaQB0ACAA6gB0AHIAZQAgAA==") & CStr(minimum) & DecodeBase64Unicode("IABhAHUAIABtAGkAbgBpAG0AdQBtAA=="), MsgBoxStyle.Exclamation)
                Return False
            End If
            If number > maximum Then
                MsgBox(fieldName & DecodeBase64Unicode("IABkAG8AaQB0ACAA6gB0AHIAZQAgAA==") & CStr(maximum) & DecodeBase64Unicode("IABhAHUAIABtAGEAeABpAG0AdQBtAA=="), MsgBoxStyle.Exclamation)
                Return False
            End If
            Return True
        End Function

        Public Function PromptForIntegerInRange(prompt As String, title As String, defaultValue As Double, minimum As Double, maximum As Double) As Double
            ' The default is the box's initial text, and each retry shows the previous entry so
            ' the user can edit it.
            Dim response As String = CStr(defaultValue)
            Dim done As Boolean = False
            Dim result As Double = 0
            Do
                ' This is reset on each pass so an empty response returns 0, whatever earlier
                ' attempts produced.
                result = 0
                response = InputBox(prompt, title, response, -1, -1)
                If response = "" Then
                    done = True
                ElseIf Not IsNumeric(response) Then
                    MsgBox(DecodeBase64Unicode("TABhACAAdgBhAGwAZQB1AHIAIABzAGEAaQBzAGUAIABkAG8AaQB0ACAA6gB0AHIAZQAgAHUAbgAgAG4AbwBtAGIAcgBlAA=="), MsgBoxStyle.Exclamation)
                Else
                    ' With minimum 1 and maximum 10, typing 12.4 rounds to 12, shows the maximum
                    ' message and loops again. Typing 7 then ends the loop with 7.
                    result = Math.Round(CDbl(response))
                    If result < minimum Then
                        MsgBox(DecodeBase64Unicode("TABlACAAbQBpAG4AaQBtAHUAbQAgAGUAcwB0ACAA") & CStr(minimum), MsgBoxStyle.Exclamation)
                    ElseIf result > maximum Then
                        MsgBox(DecodeBase64Unicode("TABlACAAbQBhAHgAaQBtAHUAbQAgAGUAcwB0ACAA") & CStr(maximum), MsgBoxStyle.Exclamation)
                    Else
                        done = True
                    End If
                End If
            Loop Until done
            Return result
        End Function

    End Module
End Namespace

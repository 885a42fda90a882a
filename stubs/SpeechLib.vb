' Stand-in for SAPI speech (SpeechLib, a COM library that this machine lacks): Speak writes the
' voice's language, the rate and the text to standard output.
Namespace Global.SpeechLib
    Public Enum SpeechVoiceSpeakFlags
        SVSFDefault = 0
    End Enum

    Public Class SpObjectToken
        Public ReadOnly Language As String
        Public Sub New(ByVal strLanguage As String)
            Language = strLanguage
        End Sub
    End Class

    Public Class ISpeechObjectTokens
        Private ReadOnly myTokens As New List(Of SpObjectToken)
        Public Sub New(ByVal strLanguage As String)
            myTokens.Add(New SpObjectToken(strLanguage))
        End Sub
        Public Function Item(ByVal index As Integer) As SpObjectToken
            Return myTokens(index)
        End Function
    End Class

    Public Interface SpVoice
        Property Voice As SpObjectToken
        Property Rate As Integer
        Function GetVoices(ByVal RequiredAttributes As String, ByVal OptionalAttributes As String) As ISpeechObjectTokens
        Function Speak(ByVal Text As String, ByVal Flags As SpeechVoiceSpeakFlags) As Integer
    End Interface

    Public Class SpVoiceClass
        Implements SpVoice
        Public Property Voice As SpObjectToken = New SpObjectToken("804") Implements SpVoice.Voice
        Public Property Rate As Integer Implements SpVoice.Rate

        ' "language=409" gives the English voice, "language=804" the Chinese one.
        Public Function GetVoices(ByVal RequiredAttributes As String, ByVal OptionalAttributes As String) As ISpeechObjectTokens Implements SpVoice.GetVoices
            ' This always gives one token whose Language is the text after the first "=", whatever
            ' the attributes ask for, while SAPI returns only the installed voices that match,
            ' which may be none.
            Return New ISpeechObjectTokens(Mid(RequiredAttributes, InStr(RequiredAttributes, "=") + 1))
        End Function

        Public Function Speak(ByVal Text As String, ByVal Flags As SpeechVoiceSpeakFlags) As Integer Implements SpVoice.Speak
            Console.WriteLine("SAPI voice=" & Voice.Language & " rate=" & Rate & " text=" & Text)
            Return 0
        End Function
    End Class
End Namespace

Imports SpeechLib
Module ModSound

    Public strSpeachText As String
    Public strSpeachSpeed As Byte
    Public strSpeachLanguage As String

    Friend Sub subDefaulSound()
        ReDim arrSoundPz(0)
        arrSoundPz(0).name = "nosound"
        ' startTime and number are String fields, so these numbers are stored as "0" and "1".
        arrSoundPz(0).startTime = 0
        arrSoundPz(0).number = 1
        arrSoundPz(0).start = False
    End Sub

    Friend Sub thrPlayMusic()
        Dim strMFilepath As String = strDicAppl & "\music\" & arrSoundPz(0).name
        If System.IO.File.Exists(strMFilepath) Then
            myQcmd.AWMP.URL = strMFilepath
        End If
    End Sub

    Friend Sub subSoundPlay(ByVal strSoundName As String) '播放各种事件的声音
        Dim myWavPlayer As New System.Media.SoundPlayer
        '定义声音播放器
        Dim strFilepath As String
        strFilepath = strDicAppl & "\music\" & strSoundName
        If System.IO.File.Exists(strFilepath) Then
            myWavPlayer.SoundLocation = strFilepath
            myWavPlayer.LoadAsync()
            myWavPlayer.Play()
        End If
    End Sub

    Friend Sub subSpeakWord()
        If myQcmd.音效效果Menu.Checked Then
            Try
                Dim voice As SpVoice = New SpVoiceClass
                ' Any value but "English", including Nothing, selects a Chinese voice; if none
                ' matches, Item(0) fails and nothing is spoken.
                If strSpeachLanguage = "English" Then
                    voice.Voice = voice.GetVoices("language=409", "").Item(0)
                Else
                    voice.Voice = voice.GetVoices("language=804", "").Item(0)
                End If

                ' SAPI rates run -10 to 10; a Byte reaches only 0 and up, and 0 becomes 5.
                voice.Rate = IIf(strSpeachSpeed = 0, 5, strSpeachSpeed)
                voice.Speak(strSpeachText, SpeechVoiceSpeakFlags.SVSFDefault)
            Catch ex As Exception

            End Try
        End If
    End Sub

End Module

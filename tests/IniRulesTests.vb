''' <summary>
''' The INI rules that AssistIniManager and ProfileManeger rest on, on small files.
''' </summary>
Public Class IniRulesTests

    <Fact>
    Public Sub AssistIniManagerGivesItsDefaultForAMissingOrZeroKeyAndReadsASetOne()
        ' ControlNo is set, PowerOnProcTimeout is set to 0 and the other keys are absent, so one
        ' file covers all three cases.
        ResetState("ControlNo=3", "PowerOnProcTimeout=0", "InputTerminalNameEng=PC IN")

        Dim ini As New AssistIniManager()
        Assert.Equal(3, ini.ControlNo)
        ' A zero value counts as missing, so the timeout falls back to its default of 180, just as
        ' the absent PowerOnEndCheckCycle gives 2.
        Assert.Equal(180, ini.PowerOnProcTimeout)
        Assert.Equal(2, ini.PowerOnEndCheckCycle)
        Assert.Equal("PC IN", ini.InpTermNameEng)
        ' The Japanese name is absent, so its default comes back even though the English name is
        ' set.
        Assert.Equal("コンピュータ１", ini.InpTermNameJpn)
    End Sub

    <Fact>
    Public Sub CheckProfileParameterAcceptsOnlyAGoodHeaderAndModelKey()
        Dim folder As String = NewFolder()
        ' ProfileManeger reads Profile.ini from the working folder, and a fresh empty folder with
        ' no such file gives -1.
        Directory.SetCurrentDirectory(folder)
        Assert.Equal(-1, New ProfileManeger().CheckProfileParameter())

        ' Each write replaces the file. A header magic code other than the one accepted below
        ' gives -2, a five-character model key gives -3, and a good header with a good key gives
        ' 0.
        WriteProfile(folder, "258-0017-686-1-5E", "210103", "01H")
        Assert.Equal(-2, New ProfileManeger().CheckProfileParameter())

        WriteProfile(folder, "258-0017-686-1-5F", "A0102", "01H")
        Assert.Equal(-3, New ProfileManeger().CheckProfileParameter())

        WriteProfile(folder, "258-0017-686-1-5F", "210103", "01H")
        Assert.Equal(0, New ProfileManeger().CheckProfileParameter())
    End Sub

    <Fact>
    Public Sub GetProfileDataGivesTheModelsImagesAndInputForTheLanguage()
        Dim folder As String = NewFolder()
        Directory.SetCurrentDirectory(folder)
        WriteProfile(folder, "258-0017-686-1-5F", "210103", "0AH")
        Dim options As New OptionData()

        ' Only type &H21 with sub id 1 and version 3 matches the model key 210103 written above,
        ' so &H22 finds no model and returns False.
        Assert.False(New ProfileManeger().GetProfileData(&H22, 1, 3, options, New LanguageCodeTable()))
        Assert.True(New ProfileManeger().GetProfileData(&H21, 1, 3, options, New LanguageCodeTable()))
        ' English takes Step1ALL and Step2ENG from the profile and falls back to the built-in
        ' VRT_Step3_E.png; the input code 0AH becomes 10.
        Assert.Equal({"X1.png", "X2.png", "VRT_Step3_E.png"}, options.ImageProcedure.Take(3))
        Assert.Equal(10, options.InputTerminal)
        Assert.Equal("PC IN", options.InputTerminalName)

        ' For Japanese, Step1ALL still applies, but the profile has only an English step-2 entry,
        ' so the built-in English image is used, and the name's Japanese part after the comma is
        ' taken.
        options.CurrentLanguage = LanguageCodeTable.LANGUAGE_CODE.LC_JAPANESE
        Assert.True(New ProfileManeger().GetProfileData(&H21, 1, 3, options, New LanguageCodeTable(LanguageCodeTable.LANGUAGE_CODE.LC_JAPANESE)))
        Assert.Equal("X1.png", options.ImageProcedure(0))
        Assert.Equal("VRT_Step2_E.png", options.ImageProcedure(1))
        Assert.Equal("PC入力", options.InputTerminalName)

        ' A type below 10 hex is keyed with its leading zero.
        WriteProfile(folder, "258-0017-686-1-5F", "0A0102", "0AH")
        Assert.True(New ProfileManeger().GetProfileData(&HA, 1, 2, options, New LanguageCodeTable()))
    End Sub

End Class

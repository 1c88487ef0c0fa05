''' <summary>
''' Touchscreen record type numbers as the .dsf records hold them: display objects 3 to 8,
''' system objects &amp;H20 device, &amp;H21 variable, &amp;H22 timer, &amp;H23 temperature.
''' </summary>
Module mdTSEnums

    Public Enum TSObjectType As Byte
        Button = 3
        StaticText = 4
        ActiveText = 5
        Bargraph = 6
        Slider = 7
        Switch = 8
        SerialDevice = &H20
        IRDevice = &H20
        GlobalVariableDigital = &H21
        GlobalVariableAnalog = &H21
        GlobalVariableString = &H21
        Timer = &H22
        TemperatureSensor = &H23
    End Enum

    ''' <summary>
    ''' How the designer draws each display object: a reset button shows its down image while
    ''' pressed, a bar up has three images (slider) and a bar left two (bargraph).
    ''' </summary>
    Public Enum eObjectType As Byte
        ObjectTypeResetButton = 3
        ObjectTypeButton = 4
        ObjectTypeText = 5
        ObjectTypeBarLeft = 6
        ObjectTypeBarUp = 7
        ObjectTypeSwitch = 8
    End Enum

    Public Enum TSObject As Byte
        cButton = 3
        cText = 5
        cIndBar = 6
        cIndSlider = 7
        cSwitch = 8
    End Enum

    Public Enum PageTypes
        PageType_Normal = 1
    End Enum

End Module

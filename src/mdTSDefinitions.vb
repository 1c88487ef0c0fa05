''' <summary>
''' Holds the numeric codes used by the touchscreen editor: memory size, object types, events,
''' variable and timer kinds, image formats, action codes and instruction types. Values within each
''' group are distinct, but the same number can appear in different groups. For example, &amp;H100
''' is both the page-changed event and the page-control action group, so a code means only what the
''' field it is read from says. Object type checks such as the export Select Case compare against
''' these exact values, so changing one changes which branch runs.
''' </summary>
Module mdTSDefinitions

    ''' <summary>
    ''' &amp;H400000 is 4,194,304 bytes, which is 4 MiB.
    ''' </summary>
    Public Const TSMemoryCapacity As UInt32 = &H400000

    '//==================================
    '// PAGE OBJECTS
    '//==================================

    '// Object Types
    Public Const ObjectTypeButton As UInt16 = 3
    ''' <summary>
    ''' Page object codes run in order from 3 to 8; a new type needs an unused number because Select
    ''' Case matches the exact value.
    ''' </summary>
    Public Const ObjectTypeStaticText As UInt16 = 4
    Public Const ObjectTypeActiveText As UInt16 = 5
    Public Const ObjectTypeBargraph As UInt16 = 6
    Public Const ObjectTypeSlider As UInt16 = 7
    Public Const ObjectTypeSwitch As UInt16 = 8


    '//==================================
    '// SYSTEM OBJECTS
    '//==================================

    '// Object Types
    Public Const ObjectTypeDevice As Byte = 32
    ''' <summary>
    ''' System object codes are Byte values from 32 to 36, apart from the page object range of 3 to
    ''' 8, so the two sets never share a value.
    ''' </summary>
    Public Const ObjectTypeVariable As Byte = 33
    Public Const ObjectTypeTimer As Byte = 34
    Public Const ObjectTypeTemperature As Byte = 35
    Public Const ObjectTypeMacro As Byte = 36

    '//==================================
    '// OBJECT EVENTS
    '//==================================

    '// Page Control Events
    Public Const EventPageChanged As UInt16 = &H100

    '// Temperature Control Events
    Public Const EventTemperatureChanged As UInt16 = &H101

    '// Button Events
    Public Const EventButtonPressed As UInt16 = &H102
    ''' <summary>
    ''' Event codes rise by one from &amp;H100 to &amp;H116 across all the groups below, so the next
    ''' unused event code is &amp;H117.
    ''' </summary>
    Public Const EventButtonReleased As UInt16 = &H103
    Public Const EventButtonHeld As UInt16 = &H104

    '// Slider Events
    Public Const EventSliderValueChanged As UInt16 = &H105

    '// General Events
    Public Const EventObjectVisible As UInt16 = &H106
    Public Const EventObjectInvisible As UInt16 = &H107
    Public Const EventTextChanged As UInt16 = &H108
    Public Const EventObjectActive As UInt16 = &H109
    Public Const EventObjectInactive As UInt16 = &H10A

    '// Page Events
    Public Const EventPageEnter As UInt16 = &H10B
    Public Const EventPageLeave As UInt16 = &H10C

    '// Timer Events
    Public Const EventTimerElapsed As UInt16 = &H10D
    Public Const EventTimerEnabled As UInt16 = &H10E
    Public Const EventTimerDisabled As UInt16 = &H10F

    '// Switch Events
    Public Const EventSwitchOn As UInt16 = &H110
    Public Const EventSwitchOff As UInt16 = &H111

    '// Device Events
    Public Const EventDeviceReturnDataChanged As UInt16 = &H112

    '// Variable Events
    Public Const EventVariableValueChanged As UInt16 = &H113

    '// Screen Events
    Public Const EventScreenOn As UInt16 = &H114
    Public Const EventScreenOff As UInt16 = &H115

    '// Macro Events
    Public Const EventRunMacro As UInt16 = &H116


    '//==================================
    '// SYSTEM VARIABLES
    '//==================================

    '// Variable Types
    Public Const VariableTypeNumber As Byte = 1
    ''' <summary>
    ''' Variable kinds and timer kinds both start at 1, so 0 names no kind in either set.
    ''' </summary>
    Public Const VariableTypeString As Byte = 2
    Public Const VariableTypeBoolean As Byte = 3

    '// Timer Types
    Public Const TimerTypeInterval As Byte = 1
    Public Const TimerTypeDaily As Byte = 2
    Public Const TimerTypeDate As Byte = 3

    '//==================================
    '// IMAGES
    '//==================================

    '// Image Types
    Public Const RGB888 As Byte = 0
    ''' <summary>
    ''' ARGB8888 stores 8 bits each of alpha, red, green and blue, while RGB888 has the three colour
    ''' channels only.
    ''' </summary>
    Public Const ARGB8888 As Byte = 1

    '//==================================
    '// ACTIONS
    '//==================================

    '// Page Controls
    Public Const ActionGroupPageControl As UInt16 = &H100
    ''' <summary>
    ''' Action codes carry their group in the high byte and an index in the low byte, e.g. &amp;H301
    ''' is entry 1 of the &amp;H300 device group.
    ''' </summary>
    Public Const ActionPageChangeInstant As UInt16 = &H101

    '// Timer Controls
    Public Const ActionGroupTimers As UInt16 = &H200
    Public Const ActionTimerStart As UInt16 = &H201
    Public Const ActionTimerStop As UInt16 = &H202
    Public Const ActionTimerInterval As UInt16 = &H203

    '// Delay
    Public Const ActionDelay As UInt16 = &H204

    '// Device Controls
    Public Const ActionGroupDevices As UInt16 = &H300
    Public Const ActionDeviceCommand As UInt16 = &H301
    Public Const ActionDeviceAbsoluteCommand As UInt16 = &H302
    Public Const ActionDeviceUserCommand As UInt16 = &H303
    Public Const ActionDeviceRequestCommand As UInt16 = &H304

    '// Temperature Controls
    Public Const ActionGroupTemperature As UInt16 = &H400
    Public Const ActionTemperatureStart As UInt16 = &H401
    Public Const ActionTemperatureStop As UInt16 = &H402

    '// Variable Controls
    Public Const ActionGroupVariables As UInt16 = &H500
    Public Const ActionVariableSetValue As UInt16 = &H501
    Public Const ActionVariableSetText As UInt16 = &H502
    Public Const ActionVariableSetBoolean As UInt16 = &H503
    Public Const ActionVariableToggleBoolean As UInt16 = &H504

    '// Object Controls
    Public Const ActionGroupPageObjects As UInt16 = &H600
    ''' <summary>
    ''' Object actions &amp;H601 to &amp;H60A are the ten entries of group &amp;H600.
    ''' </summary>
    Public Const ActionObjectShow As UInt16 = &H601
    Public Const ActionObjectHide As UInt16 = &H602
    Public Const ActionObjectEnable As UInt16 = &H603
    Public Const ActionObjectDisable As UInt16 = &H604
    Public Const ActionObjectSwitchOn As UInt16 = &H605
    Public Const ActionObjectSwitchOff As UInt16 = &H606
    Public Const ActionObjectSwitchToggle As UInt16 = &H607
    Public Const ActionObjectSetSliderValue As UInt16 = &H608
    Public Const ActionObjectSetBargraphValue As UInt16 = &H609
    Public Const ActionObjectSetText As UInt16 = &H60A

    '// Screen Controls
    Public Const ActionGroupScreenControl As UInt16 = &HF00
    ''' <summary>
    ''' Screen control uses group &amp;HF00, so high bytes 7 to &amp;HE are used by no action here.
    ''' </summary>
    Public Const ActionScreenOn As UInt16 = &HF01
    Public Const ActionScreenOff As UInt16 = &HF02
    Public Const ActionScreenTimeout As UInt16 = &HF03

    '//==================================
    '// INSTRUCTIONS
    '//==================================

    '// Instruction Types
    Public Const TSInstructionGeneralScript As UInt32 = &H0
    ''' <summary>
    ''' Instruction types run from 0 to 8 without gaps, one per instruction kind, with general
    ''' script at 0.
    ''' </summary>
    Public Const TSInstructionScreenControl As UInt32 = &H1
    Public Const TSInstructionPageControl As UInt32 = &H2
    Public Const TSInstructionDelay As UInt32 = &H3
    Public Const TSInstructionTimerControl As UInt32 = &H4
    Public Const TSInstructionTemperatureControl As UInt32 = &H5
    Public Const TSInstructionVariableControl As UInt32 = &H6
    Public Const TSInstructionDeviceControl As UInt32 = &H7
    Public Const TSInstructionObjectControl As UInt32 = &H8

End Module

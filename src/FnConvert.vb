''' <summary>
''' None comes first, so it is 0 and the default for an unset field.
''' </summary>
Public Enum FnConvert
    None

    'อุณหภูมิ
    IntronicTemp

    'แอมป์มิเตอร์ intronic PM3P
    PM3P
End Enum

''' <summary>
''' The reader the panels are made for and the lowest quality a capture may have; the person form
''' sets both before it builds NewDoubleFingersForm.
''' </summary>
Public Class Settings

    Public Enum FRType
        Suprema
        FR202
        NITGEN
        ''' <summary>The ADST2200 reader, under both of the names the forms use.</summary>
        AD
        ADSST2200 = AD
    End Enum

    Public Shared FingerprintReader As FRType = FRType.Suprema
    ''' <summary>0 until the person form loads it from the settings; 0 or less checks nothing.</summary>
    Public Shared MinFPScore As Integer = 0

End Class

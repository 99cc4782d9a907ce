''' <summary>
''' One finger's capture panel, whatever the reader: the forms set its captions, switch it on
''' once the reader is open and take its template and JPEG image after EndCaptureFP.
''' </summary>
Friend Interface iSFC
    Sub SetDeviceStatus(ByVal IsOn As Boolean)
    Sub SetLang()
    Sub ClearAll()
    Property FingerBytes() As Byte()
    Property ImageBytes() As Byte()
    Property GetFingerprintString() As String
    Property RemoveString() As String
    Property ScoreString() As String
End Interface

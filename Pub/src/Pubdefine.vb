' Holds program-wide settings: the BinaryType and ModelType enums, read-only feature flags and
' limits, the application title and icon, and the door direction key lists for pulse mode. ini
' must run before InDirectionList or OutDirectionList is read, or both return Nothing.
' MyMessageBox builds a fresh, localized and formatted box on each read.
Imports Custom
Imports Pub.Format
Public Class PubDefine

    Public Enum BinaryType
        DecimalType
        HexType
        FacilityCodeAndID
        ' Other names callers use for the same types.
        [Decimal] = DecimalType
        DEC = DecimalType
        Hexadecimal = HexType
        HEX = HexType
        TWO_Decimal = FacilityCodeAndID
        BCD = FacilityCodeAndID
    End Enum

    Public Enum ModelType
        All
        AC
        TA
    End Enum

    Private Shared _MessageBox As Custom.MyMessageBox = Nothing

    Public Shared ReadOnly ConsiderBadNetwork As Boolean = False
    Public Shared ReadOnly BadNetworkCommandInterval As Integer = 1000
    Public Shared ReadOnly AppModelType As PubDefine.ModelType = PubDefine.ModelType.All
    ''' <summary>
    ''' Unlike the flags around it, DefaultDBName is not ReadOnly and can be reassigned at run time.
    ''' </summary>
    Public Shared DefaultDBName As String = "Zalvilin"
    Private Shared _ApplicationTitle As String = "Lorrilor Server"
    Public Shared ReadOnly IsBit64 As Boolean = False
    Public Shared ReadOnly IsSendMailToEachPersonWhenRealtime As Boolean = False
    Public Shared ReadOnly ShowDefaultLogo As Boolean = False
    Public Shared ReadOnly IsNeutral As Boolean = False
    Public Shared ReadOnly IsFetchCapturedImageEnabled As Boolean = True
    Public Shared ReadOnly IsServerEnabled As Boolean = True
    Public Shared ReadOnly IsCloudServerEnabled As Boolean = True
    Public Shared ReadOnly SendMailWhenLogsExported As Boolean = False
    Public Shared ReadOnly IsUpdatePersonInfoWhenDownloadFromTerminal As Boolean = False
    Public Shared ReadOnly CommandTimeout As Integer = 180000
    ''' <remarks>
    ''' Door in direction keys for pulse mode
    ''' </remarks>
    Private Shared _InDirectionList As List(Of Integer) = Nothing
    ''' <remarks>
    ''' Door Out direction keys for pulse mode
    ''' </remarks>
    Private Shared _OutDirectionList As List(Of Integer) = Nothing

    ''' <summary>
    ''' Each in key has an out key one higher (1 and 2, 17 and 18), and pairs step by 16; calling
    ''' ini again replaces both lists with new instances.
    ''' </summary>
    Friend Shared Sub ini()
        _InDirectionList = New List(Of Integer)
        With _InDirectionList
            .Add(1)
            .Add(17)
            .Add(33)
            .Add(49)
        End With
        _OutDirectionList = New List(Of Integer)
        With _OutDirectionList
            .Add(2)
            .Add(18)
            .Add(34)
            .Add(50)
        End With
    End Sub

    ''' <summary>
    ''' A new box is built on every read, so captions follow whatever Lang returns at that moment;
    ''' Message.Show relies on this for each dialog.
    ''' </summary>
    Public Shared ReadOnly Property MyMessageBox() As Custom.MyMessageBox
        Get
            Dim Msg As New Custom.MyMessageBox
            Msg.Yes = Lang.GetString("Form_Button_Yes")
            Msg.No = Lang.GetString("Form_Button_No")
            Msg.OK = Lang.GetString("Form_Button_OK")
            Msg.Cancel = Lang.GetString("Form_Button_Cancel")
            Msg.Retry = Lang.GetString("Form_Button_Retry")
            Msg.Abort = Lang.GetString("Form_Button_Abort")
            Msg.Ignore = Lang.GetString("Form_Button_Ignore")
            LorrilorFormator.Formator.FormatForm(Msg)
            Return Msg
        End Get
    End Property

    Public Shared ReadOnly Property ApplicationTitle() As String
        Get
            Return _ApplicationTitle
        End Get
    End Property

    Public Shared ReadOnly Property ApplicationIcon() As Icon
        Get
            Return My.Resources.Application
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared list itself, so a caller that adds or removes keys changes them for every
    ''' later reader.
    ''' </summary>
    Public Shared ReadOnly Property InDirectionList() As List(Of Integer)
        Get
            Return _InDirectionList
        End Get
    End Property
    Public Shared ReadOnly Property OutDirectionList() As List(Of Integer)
        Get
            Return _OutDirectionList
        End Get
    End Property

End Class

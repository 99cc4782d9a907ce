''' <summary>
''' Members each configuration guide step exposes: its step, caption, and SetValue.
''' </summary>
Public Interface iConfigGuide
    ReadOnly Property CurrentStep() As frm_guide_parent.ConfigGuideStep
    ReadOnly Property Caption() As String
    Sub SetValue()
End Interface

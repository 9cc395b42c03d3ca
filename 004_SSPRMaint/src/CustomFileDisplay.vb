''' <summary>
''' Exposes a group box, two labels, two text boxes and three buttons as read-only properties, each
''' returning the control held in the same-named field with a leading underscore. Callers can change
''' a control's own properties through these, but cannot swap which control a property returns.
''' </summary>
Public Class CustomFileDisplay

    Public ReadOnly Property gb As GroupBox
        Get
            Return Me._gb
        End Get
    End Property
    Public ReadOnly Property lblSF As Label
        Get
            Return Me._lblSF
        End Get
    End Property
    Public ReadOnly Property lblIF As Label
        Get
            Return Me._lblIF
        End Get
    End Property
    Public ReadOnly Property btnPreview As Button
        Get
            Return Me._btnPreview
        End Get
    End Property
    Public ReadOnly Property btnRemove As Button
        Get
            Return Me._btnRemove
        End Get
    End Property
    Public ReadOnly Property btnImport As Button
        Get
            Return Me._btnImport
        End Get
    End Property
    Public ReadOnly Property tbIF As TextBox
        Get
            Return Me._tbIF
        End Get
    End Property
    Public ReadOnly Property tbSF As TextBox
        Get
            Return Me._tbSF
        End Get
    End Property

End Class

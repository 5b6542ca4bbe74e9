''' <summary>
''' The card's picture beside the main window. It never takes the focus from fmMain.
''' </summary>
Public Class fmPopup

    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Nothing clears the picture.
    ''' </summary>
    Public Property Image() As Image
        Get
            Return picCard.Image
        End Get
        Set(ByVal value As Image)
            picCard.Image = value
        End Set
    End Property

End Class

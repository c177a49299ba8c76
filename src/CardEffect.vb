Public Interface CardEffect
    ''' <summary>
    ''' Applies the effect to the given image.
    ''' </summary>
    Sub Apply(ByVal in_image As System.Drawing.Image)
End Interface

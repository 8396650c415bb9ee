''' <summary>
''' Two flags: whether the delivery date is used and whether it is adjusted.
''' </summary>
Structure UseAndAdjustDeliveryDateResult
    Dim UseDeliveryDate As Boolean
    Dim AdjustDeliveryDate As Boolean

End Structure

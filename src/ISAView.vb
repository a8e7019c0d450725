''' <summary>
''' Contract SAViewPresenter uses for the outlook bar item; Access holds whether the user may
''' enter the area.
''' </summary>
Public Interface ISAView
    Property Access() As Boolean
End Interface

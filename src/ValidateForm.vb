'The validation window: only Bench's hidden, disabled Validate button creates it.
Public Class ValidateForm
    Inherits DataForm

End Class

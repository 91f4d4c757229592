''' <summary>
''' Has no members here; main's tests watch for its open instances among the application's forms.
''' </summary>
Public Class dlProgress

End Class

Partial Class Programm_Start
    Inherits System.Windows.Forms.Form

End Class

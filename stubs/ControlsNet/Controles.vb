' Stand-ins for the outside controls that the forms' designers name, which can't be had: each is
' just the standard Windows Forms control it stands in for.

Public Class secBOTAO
    Inherits System.Windows.Forms.Button
End Class

Public Class secTEXT
    Inherits System.Windows.Forms.TextBox
End Class

Public Class secPANEL
    Inherits System.Windows.Forms.Panel
End Class

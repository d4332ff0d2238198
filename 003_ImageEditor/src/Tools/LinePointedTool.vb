' Variant of the line tool that keeps all of LineTool's drag handling and changes only the name,
' the icon and the kind of line it creates.
Namespace Tools
    Public Class LinePointedTool
        Inherits LineTool

#Region "Members"
        Private pobjIcon As Image = LoadResourceImage("linepointed.gif")
#End Region

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub
#End Region

#Region "Properties"

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Pointed Line"
            End Get
        End Property
        Public Overrides ReadOnly Property AssociatedIcon() As System.Drawing.Image
            Get
                Return pobjIcon
            End Get
        End Property
#End Region

#Region "Methods"

        ''' <summary>
        ''' LineTool calls this on every captured mouse move, so each preview and the final result
        ''' become a LineDirectional from the press point to the pointer.
        ''' </summary>
        Protected Overrides Function CreateLine(ByVal stFrom As System.Drawing.Point, ByVal stTo As System.Drawing.Point) As Images.Line
            Return New Images.LineDirectional(stFrom, stTo)
        End Function
#End Region

    End Class
End Namespace

' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6), which is not
' on this machine: it turns an Image into an stdole.IPictureDisp and back.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public NotInheritable Class Support

        Public Shared Function ImageToIPictureDisp(ByVal Image As Image) As stdole.IPictureDisp
            Return New Picture(Image)
        End Function

        Public Shared Function IPictureDispToImage(ByVal Picture As stdole.IPictureDisp) As Image
            ' Any IPictureDisp not made by ImageToIPictureDisp fails this cast, unlike the real
            ' library, which converts any picture.
            Return DirectCast(Picture, Picture).Image
        End Function

        ''' <summary>An IPictureDisp that holds an Image.</summary>
        Private Class Picture
            Implements stdole.IPictureDisp

            Friend ReadOnly Image As Image

            Friend Sub New(ByVal image As Image)
                Me.Image = image
            End Sub

            Public ReadOnly Property Handle As Integer Implements stdole.IPictureDisp.Handle
                Get
                    ' Always 0 here, where the real library gives a live bitmap handle.
                    Return 0
                End Get
            End Property

            Public Property hPal As Integer Implements stdole.IPictureDisp.hPal

            Public ReadOnly Property Type As Short Implements stdole.IPictureDisp.Type
                Get
                    Return 1
                End Get
            End Property

            Public ReadOnly Property Width As Integer Implements stdole.IPictureDisp.Width
                Get
                    Return Image.Width
                End Get
            End Property

            Public ReadOnly Property Height As Integer Implements stdole.IPictureDisp.Height
                Get
                    Return Image.Height
                End Get
            End Property

            Public Sub Render(ByVal hdc As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer,
                              ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal cxSrc As Integer, ByVal cySrc As Integer,
                              ByVal prcWBounds As IntPtr) Implements stdole.IPictureDisp.Render
                Throw New NotSupportedException("There are no device contexts here.")
            End Sub
        End Class

    End Class

End Namespace

#Region " Namespaces "

#End Region ' Namespaces


#Region " Imports "

#End Region ' Imports


#Region " Module "

''' <summary>
''' Measures the screen's vertical DPI into two shared fields and scales sizes and images by the
''' factor relative to 96. GetWindowsDpiSetting must run before the scaling routines, which
''' otherwise use the defaults of 96 and 1.0. The scaling routines read WindowsDpiScaleFactor at
''' call time, so a later change affects only later calls.
''' </summary>
Module modWindowsDpi_Shared

#Region " Api Declarations "

#End Region ' Api Declarations


#Region " Constants "

#End Region ' Constants


#Region " Enums "

#End Region ' Enums


#Region " Structures "

#End Region ' Structures


#Region " Overloads "


#End Region 'Overloads


#Region " Classes "

#End Region ' Classes


#Region " Public Properties "

#End Region ' Properties


#Region " Methods "

#Region " Windows DPI "

    Public WindowsDpiSetting As Single = 96 'will be replaced with the screen's actual DpiY value
    Public WindowsDpiScaleFactor As Single = 1.0 'will be replaced with the screen's Actual_DpiY/Normal_DpiY_Value (96 is normal DpiY value)

    Public Sub GetWindowsDpiSetting()

        Try
            ' Get the actual DpiY screen value and the associated scalefactor
            Using go As New PictureBox, gr As Graphics = go.CreateGraphics
                ' A throwaway PictureBox supplies a Graphics object to read DpiY from; at 144 DPI
                ' the factor becomes 144 / 96 = 1.5.
                WindowsDpiSetting = gr.DpiY
            End Using
            WindowsDpiScaleFactor = WindowsDpiSetting / 96

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            ' On failure the factor falls back to 1 so scaling does nothing, though
            ' WindowsDpiSetting may keep its previous value.
            WindowsDpiScaleFactor = 1
        End Try

    End Sub

    ''' <summary>
    ''' A positive UseThisScaleFactor overrides the global factor; zero or negative uses
    ''' WindowsDpiScaleFactor. Size is a structure, so only the returned copy changes; at 1.5 a
    ''' 32x32 size becomes 48x48.
    ''' </summary>
    Public Function ScaleImageSizeForWindowsDpi(imgSize As Size, Optional UseThisScaleFactor As Double = 0) As Size

        Try
            If UseThisScaleFactor > 0 Then
                ' do specfic image width and height dpi scale calculations here
                imgSize.Width *= UseThisScaleFactor
                imgSize.Height *= UseThisScaleFactor

            Else
                ' do global image width and height dpi scale calculations here
                imgSize.Width *= WindowsDpiScaleFactor
                imgSize.Height *= WindowsDpiScaleFactor

            End If

            Return imgSize

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            Return imgSize
        End Try

    End Function

    Public Function ScaleImageForWindowsDpi(imgSource As Image) As Image

        Dim ScaledImage As Bitmap, grScaledImage As Graphics

        Try
            ' The target bitmap is the source size times the factor, so 100x40 at 1.25 becomes
            ' 125x50, and the source is drawn stretched over it.
            ScaledImage = New Bitmap(CInt(imgSource.Width * WindowsDpiScaleFactor), CInt(imgSource.Height * WindowsDpiScaleFactor))
            grScaledImage = Graphics.FromImage(ScaledImage)
            grScaledImage.DrawImage(imgSource, 0, 0, ScaledImage.Width + 1, ScaledImage.Height + 1)
            grScaledImage.Dispose()
            Return ScaledImage

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
            ' Nothing comes back on failure, so callers must check before using the image.
            Return Nothing
        End Try

    End Function

#End Region ' Windows DPI

#End Region ' Methods


End Module

#End Region ' Module

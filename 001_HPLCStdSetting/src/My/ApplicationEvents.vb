Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Shift_JIS comes from the code-page tables of System.Text.Encoding.CodePages: the
        ''' runtime's own (Mono) decodes a double-byte character cut in half as two characters,
        ''' which breaks the byte-length cuts of SubstringByte.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Text.Encoding.RegisterProvider(Text.CodePagesEncodingProvider.Instance)
        End Sub

    End Class

End Namespace

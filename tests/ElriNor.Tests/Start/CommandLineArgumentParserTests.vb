Namespace Start

    Public Class CommandLineArgumentParserTests

        <Fact>
        Public Sub ParseArguments_FillsTheLoginFromTheCommandLine()
            Dim parsed As New ElriNor.CommandLineArgs
            ' The tokens mix three forms: "-Name=value", "/name:value" and "--name" followed by
            ' its value as the next token. "/host" filling Host shows that names are matched
            ' without regard to case.
            ElriNor.CommandLineArgumentParser.ParseArguments(
                {"-UserName=admin", "-Password=admin1", "/host:localhost", "--port", "8443", "-ProfileID=2"}, parsed)

            Assert.Equal("admin", parsed.UserName)
            Assert.Equal("admin1", parsed.Password)
            Assert.Equal("localhost", parsed.Host)
            Assert.Equal(8443, parsed.Port)
            Assert.Equal(2, parsed.ProfileID)
            ' No Protocol argument was given, so the property stays Nothing rather than taking a
            ' default.
            Assert.Null(parsed.Protocol)
        End Sub

        <Fact>
        Public Sub ParseArguments_LeavesABadPortUnset()
            Dim parsed As New ElriNor.CommandLineArgs
            ' "84x3" is no number, yet the Host and Protocol arguments after and around it are
            ' still read.
            ElriNor.CommandLineArgumentParser.ParseArguments({"-Host=localhost", "-Port=84x3", "-Protocol=https"}, parsed)

            ' Port 0 is "not given": Main keeps the saved port.
            Assert.Equal(0, parsed.Port)
            Assert.Equal("localhost", parsed.Host)
            Assert.Equal("https", parsed.Protocol)
        End Sub

    End Class

End Namespace

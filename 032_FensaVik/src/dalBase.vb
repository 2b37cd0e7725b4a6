''' <summary>
''' Base of the dal* data-access components: each holds its OleDb adapter and commands, built by
''' its InitializeComponent, and binds them to the caller's connection and transaction in
''' SetDbParameters before they run.
''' </summary>
Public MustInherit Class dalBase
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Points every command of the component at the connection and pending transaction that the
    ''' caller's session holds.
    ''' </summary>
    Public MustOverride Sub SetDbParameters(ByVal dataConnection As ValleRo.IDataConnection)

End Class

using Vellelia.CWSI.Domain.CommonApi.Assembly;

// CWSIClientConfiguration and Helpers.GetElvilixCwsiApiVersion read this attribute from this
// assembly; it travels as the first header byte of every packed message. The repo does not say
// which number the shipped build carried, so this is the first version.
[assembly: ServerApiVersion(1)]

/*
 * Declares an empty internal class in the Unix namespace, with the same name as the Windows call
 * wrappers.
 */
namespace SelsaRel.Unix
{
	internal class OSCalls
	{
	}
}

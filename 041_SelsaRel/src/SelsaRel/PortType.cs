/*
 * Lists the kinds of communication port, stored in one byte, with zero meaning not defined.
 */
namespace SelsaRel
{
	public enum PortType : byte { NotDefined = 0, Serial=1, USB=2, Parallel=4 };
}

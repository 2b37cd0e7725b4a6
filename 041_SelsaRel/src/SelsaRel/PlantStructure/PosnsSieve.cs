/*
 * Tests plant codes against an ascending array of node codes with a cursor that only moves
 * forward, so codes must be asked in ascending order until Reset rewinds it.
 */
using System;

namespace SelsaRel.PlantStructure
{
	[Serializable]
	public class PosnsSieve
	{
		private int[] nodes;
		private int index;

		public PosnsSieve(int[] nds)
		{
			nodes = nds;
			Reset();
		}

		public bool Selected(object plantCodeField)
		{
			return !plantCodeField.Equals(DBNull.Value) && Selected((int)plantCodeField);
		}

		/// <summary>
		/// With nodes 2, 5 and 9, Selected(5) returns true; a following Selected(7) moves on to 9
		/// and returns false.
		/// </summary>
		public bool Selected(int plantCode)
		{
			while (index < nodes.Length)
			{
				if (nodes[index] > plantCode)
					return false;
				else if (nodes[index] == plantCode)
					return true;

				index++;
			}

			return false;
		}

		public void Reset()
		{
			index = 0;
		}

	}

}

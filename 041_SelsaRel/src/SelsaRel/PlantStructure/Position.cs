/*
 * Describes a position either by its numeric code or by a plant path, and keeps positions in a
 * list whose index wraps around.
 */
using System;
using System.Collections;

namespace SelsaRel.PlantStructure
{
	[Serializable]
	public class Position
	{
		private int _code, _plantCode;
		private string _id, _plantPath, _workOrder;

		public Position(int code)
		{
			_code = code;
		}

		/// <summary>
		/// Built from a path, the code stays 0; PlantPath is set only by this constructor.
		/// </summary>
		public Position(string plantPath)
		{
			_code = 0;
			_plantPath = plantPath;
		}

		public int Code
		{
			get { return _code; }
		}

		public int PlantCode
		{
			get { return _plantCode; }
			set { _plantCode = value; }
		}

		public string ID
		{
			get { return _id; }
			set { _id = value; }
		}

		public string PlantPath
		{
			get { return _plantPath; }
		}

		public string WorkOrder
		{
			get { return _workOrder; }
			set { _workOrder = value; }
		}

		public override string ToString()
		{
			// Code and plant code are zero-padded to four digits, so code 12, plant code 5 and ID
			// A give 0012 0005 A.
			return _code.ToString("d4") + " " + _plantCode.ToString("d4") + " " + _id;
		}

	}

	////////////////////////////////////////////////////////////////////

	[Serializable]
	public class PositionsList : CollectionBase
	{

		public Position this[int indx]
		{
			get
			{
				// Wraps the same way as the node list: the index is taken modulo Count, and an
				// empty list gives null.
				return Count > 0 ? (Position)this.InnerList[indx % Count] : null;
			}
		}


		public int Add(Position posn)
		{
			return posn != null ? InnerList.Add(posn) : -1;
		}



	}
}

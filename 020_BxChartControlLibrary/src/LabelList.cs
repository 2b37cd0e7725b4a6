using System.Drawing;
using System.Collections;


namespace BxChartControlLibrary
{
	/// <summary>
	/// Collection class for TextLabel-Objects
	/// </summary>
	internal class LabelList
	{
		/// <summary>
		/// Stores only TextLabel objects, since every add and insert path takes a TextLabel; the
		/// indexer's cast relies on this.
		/// </summary>
		private ArrayList List;

		// indexer
		public TextLabel this[int index] 
		{
			get 
			{
				return (TextLabel)List[index];
			}
			set 
			{
				List[index] = value;
			}
		}
		/// <summary>
		/// Add a new Label to the collection
		/// </summary>
		/// 
		public int AddLabel(TextLabel label) 
		{
			return List.Add(label);
		}

		/// <summary>
		/// Insert a new Label to the collection
		/// </summary>
		public  void Insert(int index, TextLabel label) 
		{
			List.Insert(index, label);
		}

		/// <summary>
		/// Remove a Label fom the collection
		/// </summary>
		public  void Remove(int index) 
		{
			List.RemoveAt(index);
		}

		/// <summary>
		/// returns the number of elements in care
		/// </summary>
		public  int Count 
		{
			get 
			{
				return List.Count;
			}
		}

		/// <summary>
		/// Clear the list
		/// </summary>
		public  void Clear() 
		{
			List.Clear();
		}

		/// <summary>
		/// Get height of the font with the highest height in the whole list. 
		/// graphics is the graphics object to use when drawing a label 
		/// (for example: grafics from a PictureBox)
		/// </summary>
		public  int GetMinHeight(Graphics graphics) 
		{
			// A null graphics gives 0, the same as an empty list or one with no visible label.
			if (graphics == null)
			{
				return 0;
			}
			
			// int.MinValue lets the first visible label always replace it; if it survives the
			// loop, no label was visible. Despite the name, the result is the largest height, not
			// the smallest.
			int Height = int.MinValue;
			for (int i = 0; i < List.Count; i++) 
			{
				if (this[i].LabelVisible) 
				{
					if (this[i].CalculatePosition(graphics).Height > Height) 
					{
						Height = (this[i].CalculatePosition(graphics)).Height;
					}
				}
			}
			if (Height == int.MinValue) 
			{
				return 0;
			}
			else
			{
				return Height;
			}
		}
		
		/// <summary>
		/// Get width of the font with the highest width in the whole list. 
		/// graphics is the graphics object to use when drawing a label 
		/// (for example: grafics from a PictureBox)
		/// 
		/// </summary>
		public  int GetMinWidth(Graphics graphics) 
		{
			if (graphics == null)
			{
				return 0;
			}

			// Same sentinel as above; returns the widest visible label, or 0 when none is visible.
			int Width = int.MinValue;
			for (int i = 0; i < List.Count; i++) 
			{
				if (this[i].LabelVisible) 
				{
					if ((this[i].CalculatePosition(graphics)).Width > Width) 
					{
						Width = (this[i].CalculatePosition(graphics)).Width;
					}
				}
			}
			if (Width == int.MinValue) 
			{
				return 0;
			}
			else
			{
				return Width;
			}
		}

		/// <summary>
		/// Returns true if any of the labels inside the list is visible
		/// </summary>
		public  bool IsAnyLabelVisible() 
		{
			for (int i = 0; i < List.Count; i++) 
			{
				if (this[i].LabelVisible) 
				{
					return true;
				}
			}

			return false;
		}

		public LabelList()
		{
			List = new ArrayList();
			List.Clear();
		}
	}
}

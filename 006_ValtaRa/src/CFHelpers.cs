using System;
using System.Collections;
using System.Reflection;

namespace ValtaRa
{
	public class CFHelpers
	{	 
		/// <summary>
		/// Returns null for a null name, or for a name that is not a public field of the type.
		/// Names match case-sensitively, as written by Enum.ToString().
		/// </summary>
		public static object ParseEnum(Type enumType, string val)
		{
			if (val == null)
			{
				return null;
			}

			FieldInfo enumInfo = enumType.GetField(val, BindingFlags.Static | BindingFlags.Public | BindingFlags.Instance);
			if (enumInfo == null)
			{
				return null;
			}

			return (Enum)enumInfo.GetValue(null);
		}

		/// <summary>
		/// Converts an enumeration into an Array object containing all values of the enumeration
		/// </summary>
		/// <param name="enumeration">Enumeration instance</param>
		/// <returns>Array object</returns>
		public static Enum[] EnumToArray(Enum enumeration)
		{          
			// BindingFlags.Static leaves out the enum's instance backing field, so only the named
			// members are returned.
			FieldInfo[] fields = enumeration.GetType().GetFields(BindingFlags.Static | BindingFlags.Public);

			Enum[] enumArray = new Enum[fields.Length];
			for(int i=0; i<fields.Length; i++)
			{
				enumArray[i] = (Enum)fields[i].GetValue(enumeration); 
			}

			return enumArray;
		}
        

		/// <summary>
		/// Gets a range from the source array and returns it as a new array
		/// </summary>
		/// <param name="sourceArray"></param>
		/// <param name="index"></param>
		/// <param name="count"></param>
		/// <returns></returns>
		public static ArrayList BreakOutRange(ArrayList sourceArray, int index, int count)
		{
			ArrayList destinationArray = new ArrayList();
			for(int i=index,k=index; k<i+count; k++)
			{
				if(k < sourceArray.Count)
				{
					destinationArray.Add(sourceArray[k]);
				}
			}

			return destinationArray;
		}	
	}	
}

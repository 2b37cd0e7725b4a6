using System;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Channels;

namespace AldeNex
{


	public class RemotingIDHelper
	{
		public static string GetURLForObject(MarshalByRefObject obj)
		{
			// will get the ObjRef for the proxy - Use IsTransparentProxy to determine if it is a proxy.
			ObjRef objRef = RemotingServices.GetObjRefForProxy(obj);
			// A null ObjRef means the object is local, so only its registered URI is returned.
			if(objRef!=null) 
			{
				foreach(object o in objRef.ChannelInfo.ChannelData) 
				{
					ChannelDataStore channelData = o as ChannelDataStore;
					if(channelData!=null)
					{
						// The first URI of the first channel data store is joined with the object
						// URI; null is returned when no store is found.
						return channelData.ChannelUris[0]+objRef.URI;
					}
				}
			}
			else 
			{
				return RemotingServices.GetObjectUri(obj);
			}
			return null;
		}
	}
}

/*
 * Keeps a fixed array of 32 level-model slots, an int size field set to zero and two lists that
 * start empty, and names itself on construction. Disposing with disposing true disposes the
 * members first and then the base, and the finally makes the base still run if a member throws.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using AlveMex;

public class CN_LevelModelManager : CN_Base
{
	public int m_iActualModel;

	public int m_iModelSize;

	public ArrayList m_ColorList;

	public ArrayList m_RTUpdateList;

	private Array m_LevelModelArray;

	public Array LevelModels => m_LevelModelArray;

	public CN_LevelModelManager()
	{
		bool constructed = false;
		try
		{
			m_LevelModelArray = new CN_LevelModel[32];
			m_iModelSize = 0;
			base.Name = "Ebenemanager";
			m_ColorList = new ArrayList();
			m_RTUpdateList = new ArrayList();
			constructed = true;
		}
		finally
		{
			if (!constructed)
			{
				base.Dispose(true);
			}
		}
	}

	private void DisposeMembers()
	{
		(m_LevelModelArray as IDisposable)?.Dispose();
		(m_ColorList as IDisposable)?.Dispose();
		(m_RTUpdateList as IDisposable)?.Dispose();
	}

	protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
	{
		if (disposing)
		{
			try
			{
				DisposeMembers();
			}
			finally
			{
				base.Dispose(true);
			}
		}
		else
		{
			base.Dispose(false);
		}
	}
}

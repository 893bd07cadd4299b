/*
 * Holds one page's size, margins, summary text, two file names and a list of item records. The
 * copy constructor clones each item through LORRALORItemData's copy constructor, and Equals
 * compares the scalar fields exactly, then the items pairwise.
 */
using System;
using System.Collections.Generic;
namespace LORRALOR.COMMON
{
	public class LORRALORPageData
	{
		public float PageWidth;
		public float PageHeight;
		public float MarginX;
		public float MarginY;
		public string PageSummary = "";
		public string PDFFileName;
		public string DNTFileName;
		public List<LORRALORItemData> ItemData;

		public int ItemCount
		{
			get { 
				// Reports 0 when ItemData was set to null after construction.
				if (ItemData == null) { return 0; }
				return ItemData.Count; }
		}

		public LORRALORPageData()
		{
			PageSummary = "";
			PageWidth = 0;
			PageHeight = 0;
			MarginX = 0;
			MarginY = 0;
			PDFFileName = null;
			DNTFileName = null;
			ItemData = new List<LORRALORItemData>();
		}

		public LORRALORPageData(LORRALORPageData source)
		{
			this.PageSummary = source.PageSummary;
			this.PageWidth = source.PageWidth;
			this.PageHeight = source.PageHeight;
			this.MarginX = source.MarginX;
			this.MarginY = source.MarginY;
			this.PDFFileName = source.PDFFileName;
			this.DNTFileName = source.DNTFileName;

			this.ItemData = new List<LORRALORItemData>();
			// Precondition: source and source.ItemData must be non-null, or this throws.
			foreach (LORRALORItemData item in source.ItemData)
			{
				this.ItemData.Add(new LORRALORItemData(item));
			}
		}

		public bool Equals(LORRALORPageData obj)
		{
			bool ret = false;
			if (obj != null && obj.PageSummary == this.PageSummary
				&& obj.PageWidth == this.PageWidth
				&& obj.PageHeight == this.PageHeight
				&& obj.MarginX == this.MarginX
				&& obj.MarginY == this.MarginY
				&& obj.PDFFileName == this.PDFFileName
				&& obj.DNTFileName == this.DNTFileName)
			{
				ret = true;
			}
			// Items are checked only when the scalar fields match, which also keeps a null obj
			// from being dereferenced.
			if (ret)
			{
				// Order matters: lists holding the same items in different positions are unequal.
				if (obj.ItemCount == this.ItemCount)
				{
					for (int i = 0; i < obj.ItemCount; i++)
					{
						if (!(obj.ItemData[i].Equals(this.ItemData[i])))
						{
							ret = false;
							break;
						}
					}
				}
				else
				{
					ret = false;
				}
			}
			return ret;
		}
	}
}

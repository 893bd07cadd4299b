using System;
using System.Collections.Generic;

namespace LORRALOR.COMMON
{
    //   LORRALOR 구조 정보를 저장할 클래스 선언
    public class LORRALORData
    {
        public string LORRALORName;
        public string LORRALORSummary;
        public string LORRALORVersion;

        public bool PutTimestampToCSV;
        public string TimestampCaption;

        public bool PutFilenameToCSV;
        public string DNTFileCaption;

        public List<LORRALORPageData> PageData;

        public int PageCount
        {
            get
            {
                // PageData is a public field that may be set to null, and this reports zero pages
                // for it.
                if (PageData == null)
                {
                    return 0;
                }
                else
                {
                    return PageData.Count;
                }
            }
        }

        public LORRALORData()
        {
            LORRALORName = "";
            LORRALORSummary = "";

            PutTimestampToCSV = false;
            // The captions default to the CClsSysInfo values, so new definitions match the system
            // settings until changed.
            TimestampCaption = CClsSysInfo.TimestampCaption;
            PutFilenameToCSV = true;
            DNTFileCaption = CClsSysInfo.DNTFileCaption;

            PageData = new List<LORRALORPageData>();
        }

        /// <summary>
        /// LORRALORVersion is not copied, so the clone keeps the constructor's value.
        /// </summary>
        public LORRALORData Clone()
        {
            LORRALORData objRtn = new LORRALORData();

            objRtn.LORRALORName = this.LORRALORName;
            objRtn.LORRALORSummary = this.LORRALORSummary;

            objRtn.PutTimestampToCSV = this.PutTimestampToCSV;
            objRtn.TimestampCaption = this.TimestampCaption;
            objRtn.PutFilenameToCSV = this.PutFilenameToCSV;
            objRtn.DNTFileCaption = this.DNTFileCaption;

            // Each page is copied through the LORRALORPageData constructor, so edits to the clone's
            // pages do not reach this object. A null PageData makes the loop throw.
            objRtn.PageData = new List<LORRALORPageData>();
            foreach (LORRALORPageData objPage in this.PageData)
            {
                objRtn.PageData.Add(new LORRALORPageData(objPage));
            }
            
            return objRtn;
        }

        public bool Equals(LORRALORData obj)
        {
            bool bEquals = false;

            if (obj != null)
            {
                // Page lists are compared item by item in order, so the same pages in a different
                // order make the two definitions unequal. LORRALORVersion is never compared, and a null
                // PageData on either side throws here.
                if (obj.LORRALORName == this.LORRALORName && obj.LORRALORSummary == this.LORRALORSummary && obj.PageData.Count == this.PageData.Count)
                {
                    bEquals = true;

                    for (int i = 0; i < obj.PageData.Count; i++)
                    {
                        if (!obj.PageData[i].Equals(this.PageData[i]))
                        {
                            bEquals = false;
                            break;
                        }
                    }
                }

                if (bEquals)
                {
                    // CSV options are checked only after name, summary and pages have matched.
                    if (obj.PutTimestampToCSV != this.PutTimestampToCSV ||
                        obj.TimestampCaption != this.TimestampCaption ||
                        obj.PutFilenameToCSV != this.PutFilenameToCSV ||
                        obj.DNTFileCaption != this.DNTFileCaption)
                    {
                        bEquals = false;
                    }
                }
            }

            return bEquals;
        }
    }
}

/*
 * Edits the VAT, section, product and other-settings objects passed to the constructor, and writes
 * each changed object back to its XML path with Utils.SerializeToXml. The save methods for groups,
 * sections and products share one pattern: look up by key, replace in place on a match, otherwise
 * append while under the SetApi limit, and only then serialize the whole table. The Version
 * methods stamp a table's version and rewrite its file. The objects are held by reference, so
 * every edit also shows in any other holder of the same objects.
 */
using System;
using System.Linq;

namespace Settings
{
    public class DetailSetApi
    {
             private VatTable vatTable;
             private SectionTable sectTable;
             private ProductTable prdTable;
             private OtherSettings otherSettings;

        internal DetailSetApi(VatTable vatTable, SectionTable sectTable, ProductTable prdTable, OtherSettings otherSettings)
        {
            this.vatTable = vatTable;
            this.sectTable = sectTable;
            this.prdTable = prdTable;
            this.otherSettings = otherSettings;
        }

        /// <summary>
        /// The number is written without padding, so 7 becomes "7" and not the "001" style of a new
        /// table; the serializer's result is discarded.
        /// </summary>
        public void SaveVatGroupVersion(int version)
        {
            vatTable.Version = string.Format("{0}", version);
            Utils.SerializeToXml(SetApi.PATH_VAT, typeof(VatTable), vatTable);

        }

        public void SaveSectionVersion(int version)
        {
            sectTable.Version = string.Format("{0}", version);
            Utils.SerializeToXml(SetApi.PATH_SEC, typeof(SectionTable), sectTable);
        }

        public void SaveProductVersion(int version)
        {
            prdTable.Version = string.Format("{0}", version);
            Utils.SerializeToXml(SetApi.PATH_PRD, typeof(ProductTable), prdTable);
        }

        /// <summary>
        /// Returns -1 when the group is new and the table already holds MAX_VATGRP_COUNT groups;
        /// then neither the table nor the file changes. Otherwise it returns whatever
        /// SerializeToXml returns. Only the first group with a matching VatGrpNo is replaced.
        /// </summary>
        public int SaveVatGroup(VatGroup vatGrp)
        {
            int ret = 0;
            int groupIndex = 0;

            for (groupIndex = 0; groupIndex < vatTable.VatGroups.Count; groupIndex++)
            {
                if (vatTable.VatGroups[groupIndex].VatGrpNo == vatGrp.VatGrpNo)
                    break;
            }

            // After a failed search groupIndex equals Count, so the limit check below compares
            // against the current size: a table one short of the limit still takes a new group.
            if (groupIndex < vatTable.VatGroups.Count)
            {
                vatTable.VatGroups[groupIndex] = vatGrp;
            }
            else
            {
                if (groupIndex < SetApi.MAX_VATGRP_COUNT)
                    vatTable.VatGroups.Add(vatGrp);
                else
                    ret = -1;
            }

            if (ret == 0)
                ret = Utils.SerializeToXml(SetApi.PATH_VAT, typeof(VatTable), vatTable);

            return ret;
        }

        /// <summary>
        /// Same flow as SaveVatGroup, keyed on SectionId and bounded by MAX_SECTION_COUNT.
        /// </summary>
        public int SaveSection(Section section)
        {
            int ret = 0;
            int sectionIndex = 0;

            for (sectionIndex = 0; sectionIndex < sectTable.Sections.Count; sectionIndex++)
            {
                if (sectTable.Sections[sectionIndex].SectionId == section.SectionId)
                    break;
            }

            if (sectionIndex < sectTable.Sections.Count)
            {
                sectTable.Sections[sectionIndex] = section;
            }
            else
            {
                if (sectionIndex < SetApi.MAX_SECTION_COUNT)
                    sectTable.Sections.Add(section);
                else
                    ret = -1;
            }

            if (ret == 0)
                ret = Utils.SerializeToXml(SetApi.PATH_SEC, typeof(SectionTable), sectTable);

            return ret;
        }

        /// <summary>
        /// Same flow keyed on PluNo and bounded by MAX_PLU_COUNT; the whole product table is
        /// rewritten even when only one product changes.
        /// </summary>
        public int SaveProduct(Product prd)
        {
            int ret = 0;
            int productIndex = 0;

            for (productIndex = 0; productIndex < prdTable.Products.Count; productIndex++)
            {
                if (prdTable.Products[productIndex].PluNo == prd.PluNo)
                    break;
            }

            if (productIndex < prdTable.Products.Count)
            {
                prdTable.Products[productIndex] = prd;
            }
            else
            {
                if (productIndex < SetApi.MAX_PLU_COUNT)
                    prdTable.Products.Add(prd);
                else
                    ret = -1;
            }

            if (ret == 0)
                 ret = Utils.SerializeToXml(SetApi.PATH_PRD, typeof(ProductTable), prdTable);

            return ret;
        }

        /// <summary>
        /// Any line number up to 9 is accepted, including zero and negatives. The line with the
        /// same lineNo is replaced; a new lineNo is appended.
        /// </summary>
        public int SaveHeadLine(int lineNo, string lineText)
        {
            int ret = 0;

            // Only an upper bound is checked, and a rejected line returns -1 with nothing saved.
            if (lineNo > SetApi.MAX_HEADLINE_COUNT)
                ret = -1;

            if (ret == 0)
            {
                // Replacing the found entry with a fresh LineInfo keeps its position in the list.
                // Lines stay in the order they were first saved, not sorted by LineNo.
                int lineIndex = otherSettings.HeadLines.FindIndex(l => l.LineNo == lineNo);
                if (lineIndex >= 0)
                    otherSettings.HeadLines[lineIndex] = new LineInfo(lineNo, lineText);
                else
                    otherSettings.HeadLines.Add(new LineInfo(lineNo, lineText));
                ret = Utils.SerializeToXml(SetApi.PATH_OTH, typeof(OtherSettings), otherSettings);
            }

            return ret;
        }
    }
}

namespace WinComeleo.Utils
{
    /// <summary>
    /// One report parameter. Two parameters are equal when name and subreport match, so a list
    /// holds each parameter once; an empty subreport stands for the main report.
    /// </summary>
    class ReportHelperRptParam
    {
        public ReportHelperRptParam(string name, object value)
        {
            ParameterName = name;
            ParameterValue = value;
        }

        public string ParameterName { get; set; }
        public string ParameterSubreport { get; set; } = "";
        public object ParameterValue { get; set; }

        public override bool Equals(object obj)
        {
            ReportHelperRptParam other = obj as ReportHelperRptParam;
            return other != null && ParameterName == other.ParameterName && ParameterSubreport == other.ParameterSubreport;
        }

        public override int GetHashCode()
        {
            return (ParameterName + "|" + ParameterSubreport).GetHashCode();
        }
    }
}

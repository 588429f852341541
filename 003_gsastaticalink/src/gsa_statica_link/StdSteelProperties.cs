namespace gsa_statica_link
{
    public static class StdSteelProperties
    {
        /// <summary>
        /// Values are in MPa. Matches only a bare grade after lower-casing, so "S355JR" throws,
        /// unlike the prefix matching in MaterialHelper.
        /// </summary>
        public static int GetFy40(string grade)
        {
            if (string.IsNullOrEmpty(grade))
            {
                throw new GSAStaticaException("No Fy40 defined.");
            }

            if (grade.Length < 4)
            {
                throw new GSAStaticaException("No Fy40 defined.");
            }

            grade = grade.ToLower();

            switch (grade)
            {
                case "s235":
                    return 215;
                case "s275":
                    return 255;
                case "s355":
                    return 335;
                default:
                    throw new GSAStaticaException("No Fy40 defined.");
            }
        }
    }

}

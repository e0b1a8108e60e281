namespace calmeZo.Aegis.Base
{
    public enum Version
    {
        Aegis_2021_2 = 71,
        Aegis_2021_3 = 76,
        Aegis_2022_1 = 77,
        Aegis_2022_2 = 78,
        Aegis_2022_3 = 79,
        Aegis_2022_4 = 80,
        Aegis_2022_5 = 81,
        Aegis_2022_6 = 82,
        Aegis_2023_1 = 83,
        Aegis_2023_2 = 84,
        MostRecent = 1000
    }
}

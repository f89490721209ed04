CREATE TABLE MemberPrices (
    idBudget INT NOT NULL DEFAULT 0,
    idPrice INT NOT NULL DEFAULT 0,
    idMember INT NOT NULL DEFAULT 0
);
